/*
 * Shows Windows Forms message boxes with captions in English or Macedonian, chosen by the shared
 * static CurrentLanguage field. Info, Warning, Error and Confirm each get a caption from Caption
 * and pass it, with fixed buttons and icon, to Show. Show converts the returned DialogResult into
 * this class's own result enum through ConvertResult.
 */
using System.Windows.Forms;

namespace AlreLor.Win
{
    public class XMsgBox
    {
        /// <summary>
        /// Its numbers are not those of DialogResult: DialogResult.Yes is 6, which here would be
        /// Ignore, so a plain cast would misread answers and ConvertResult must be used.
        /// </summary>
        public enum XMsgBoxResults
        {
            Ok = 0,
            Cancel = 1,
            Yes = 2,
            No = 3,
            NoToAll = 4,
            YesToAll = 5,
            Ignore = 6,
            Abort = 7,
            Retry = 8,
            Continue = 9
        }
        /// <summary>
        /// Maps by the DialogResult's integer value; any value without a case, such as
        /// DialogResult.None (0), falls to Ok.
        /// </summary>
        private static XMsgBoxResults ConvertResult(int res)
        {
            switch (res)
            {
                case (int)DialogResult.Cancel:
                    return XMsgBoxResults.Cancel;
                case (int)DialogResult.Yes:
                    return XMsgBoxResults.Yes;

                case (int)DialogResult.Abort:
                    return XMsgBoxResults.Abort;
                case (int)DialogResult.OK:
                    return XMsgBoxResults.Ok;
                case (int)DialogResult.No:
                    return XMsgBoxResults.No;
                case (int)DialogResult.Ignore:
                    return XMsgBoxResults.Ignore;

                case 10:
                    return XMsgBoxResults.Continue;
                case 11:
                    return XMsgBoxResults.YesToAll;
                case 12:
                    return XMsgBoxResults.NoToAll;
                case (int)DialogResult.Retry:
                    return XMsgBoxResults.Retry;
                default:
                    return XMsgBoxResults.Ok;
            }
        }

        public enum XMsgBoxLanguages
        {
            EN = 0,
            MK = 1
        }

        /// <summary>
        /// Read on every call, so a change applies to the next box shown; being static, it is
        /// shared by all callers.
        /// </summary>
        public static XMsgBoxLanguages CurrentLanguage = XMsgBoxLanguages.MK;

        /// <summary>
        /// The box has only an OK button, so the converted result is dropped.
        /// </summary>
        public static void Info(IWin32Window owner, string text)
        {
            Show(owner, text, Caption("Information", "Информација"), MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        public static void Warning(IWin32Window owner, string text)
        {
            Show(owner, text, Caption("Warning", "Предупредување"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        public static void Error(IWin32Window owner, string text)
        {
            Show(owner, text, Caption("Error", "Грешка"), MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        /// <summary>
        /// Asks Yes or No. The answer comes back as XMsgBoxResults.Yes or XMsgBoxResults.No.
        /// </summary>
        public static XMsgBoxResults Confirm(IWin32Window owner, string text)
        {
            return Show(owner, text, Caption("Confirm", "Потврда"), MessageBoxButtons.YesNo, MessageBoxIcon.Question);
        }

        /// <summary>
        /// A null owner is allowed: the box then belongs to the active window.
        /// </summary>
        private static XMsgBoxResults Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon)
        {
            return ConvertResult((int)MessageBox.Show(owner, text, caption, buttons, icon));
        }

        /// <summary>
        /// Any language other than EN, not only MK, yields the Macedonian text.
        /// </summary>
        private static string Caption(string english, string macedonian)
        {
            if (CurrentLanguage == XMsgBoxLanguages.EN)
                return english;
            else
                return macedonian;
        }
    }
}
