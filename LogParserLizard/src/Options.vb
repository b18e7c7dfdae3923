' Keeps a key/value table of constants loaded from Constants.xml and exposes it through a shared
' instance created on first use. The constructor reads the file, and SaveOptions writes the table
' back after copying the previous file to Constants.xml.bak. With a debugger attached, the file
' one folder above the startup folder is read, and saving writes both that file and the one in the
' startup folder.
Imports System.IO


Public NotInheritable Class Options

    Private m_dtConstants As DataTable

#Region "Current Interface"
    ''' <summary>
    ''' Created the first time Current is read; New is public, so other instances can exist beside
    ''' this one.
    ''' </summary>
    Private Shared m_CurrentOptins As Options = Nothing
    Public Shared ReadOnly Property Current() As Options

        Get
            If m_CurrentOptins Is Nothing Then
                m_CurrentOptins = New Options()
            End If
            Return m_CurrentOptins
        End Get

    End Property
#End Region

#Region "Properties"

    Public Property Constants() As DataTable
        Get
            Return m_dtConstants
        End Get
        Set(ByVal value As DataTable)
            m_dtConstants = value
        End Set
    End Property


#End Region

    Public Sub New()
        LoadConstants()
    End Sub

    Public Sub SaveOptions()
        SaveConstants()
    End Sub

    Private Sub LoadConstants()

        Try

            Dim ds As New DataSet

            If Debugger.IsAttached = True Then
                ds.ReadXml(Application.StartupPath + "\..\Constants.xml")
            Else
                ds.ReadXml(Application.StartupPath + "\Constants.xml")
            End If
            ' Only the first table in the XML is used.
            m_dtConstants = ds.Tables(0)
        Catch ex As Exception
            ' Any read failure, such as a missing file, yields an empty table with Key and Value
            ' columns instead of an exception.
            m_dtConstants = New DataTable
            m_dtConstants.Columns.Add("Key")
            m_dtConstants.Columns.Add("Value")
        End Try

    End Sub

    Private Sub SaveConstants()

        ' The table is copied because a DataTable can belong to only one DataSet, and
        ' m_dtConstants already belongs to the one it was read into.
        Dim ds As New DataSet
        ' Vtoro setswane na Constantite za da moje da save-ne v realnata direktoria
        ds.Tables.Add(m_dtConstants.Copy())
        If Debugger.IsAttached = True Then
            If File.Exists(Application.StartupPath + "\..\Constants.xml") Then
                File.Copy(Application.StartupPath + "\..\Constants.xml", Application.StartupPath + "\..\Constants.xml.bak", True)
            End If
            ds.WriteXml(Application.StartupPath + "\..\\Constants.xml")
        End If
        ' The startup-folder file is written in every case, so debug runs update both files.
        If File.Exists(Application.StartupPath + "\Constants.xml") Then
            File.Copy(Application.StartupPath + "\Constants.xml", Application.StartupPath + "\Constants.xml.bak", True)
        End If
        ds.WriteXml(Application.StartupPath + "\Constants.xml")
    End Sub

End Class
