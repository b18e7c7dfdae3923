// Stands in for Infragistics' Windows Forms controls: the button of Infragistics.Win.Misc.
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    /// <summary>A plain button that shows its appearance's image and colours.</summary>
    public class UltraButton : Button
    {
        Infragistics.Win.Appearance appearance;

        public Infragistics.Win.Appearance Appearance
        {
            get => appearance;
            set
            {
                if (appearance != null) appearance.Changed -= Apply;
                appearance = value;
                if (appearance != null) appearance.Changed += Apply;
                Apply();
            }
        }

        void Apply() => Infragistics.Win.Appearance.ApplyTo(appearance, this);
    }
}
