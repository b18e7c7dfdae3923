Imports log4net
Imports log4net.Appender
Imports log4net.Layout
Imports log4net.Config
Imports System.Reflection

Public Class EnumDescriptionAttribute
    Inherits System.Attribute

#Region "Variables"
    Private m_strDescription As String = ""

#End Region 'Variables

#Region "Constructor And Destructor"
    ''' <summary>
    ''' Initializes a new instance of this class.
    ''' </summary>
    ''' <param name="strDescription">Description value.</param>
    Public Sub New(ByVal strDescription As String)
        m_strDescription = strDescription
    End Sub 'New

#End Region 'Constructor And Destructor

#Region "Properties"
    ''' <summary>
    ''' Returns the description 
    ''' </summary>
    Public ReadOnly Property Description() As String
        Get
            Return m_strDescription
        End Get
    End Property 'Description

#End Region 'Properties

#Region "Public Methods"
    ''' <summary>
    ''' Returns the defined description for the current Enumeration
    ''' </summary>
    ''' <param name="enumObj">The enumeration.</param>
    ''' <returns>Returns a String contain the defined description for the 
    ''' current Enumeration</returns>
    Public Shared Function GetEnumDescription(ByVal enumObj As [Enum]) As String
        ' The value must be a single named member. A combined flags value or an undefined number
        ' has no matching field, so fieldInfo is Nothing and the next line fails.
        Dim fieldInfo As System.Reflection.FieldInfo = enumObj.GetType().GetField(enumObj.ToString())
        Dim attArray() As Object = fieldInfo.GetCustomAttributes(False)

        If attArray.Length = 0 Then
            Return SplitEnumName(fieldInfo.Name)
        Else
            For Each attrib As Object In attArray
                ' The first description attribute wins, even an empty one. Other attributes on the
                ' field are skipped.
                If TypeOf attrib Is EnumDescriptionAttribute Then Return CStr(attrib.Description)
            Next
            Return SplitEnumName(fieldInfo.Name)
        End If

    End Function

    ''' <summary>
    ''' Splits an enum name with Pascal or Camel casing.
    ''' </summary>
    Private Shared Function SplitEnumName(ByVal name As String) As String
        Dim strRet As New System.Text.StringBuilder()
        For i As Integer = 0 To name.Length - 1
            ' A space goes in only after a lowercase letter, so "ParseLogFile2" becomes "Parse Log
            ' File 2" while capital runs stay joined, as in "IISLog".
            If i > 0 AndAlso (Char.IsUpper(name(i)) Or Char.IsNumber(name(i))) AndAlso Char.IsLower(name(i - 1)) Then
                strRet.Append(" ")
                strRet.Append(name(i))
            Else
                strRet.Append(name(i))
            End If
        Next
        Return strRet.ToString()
    End Function

#End Region 'Public Methods
End Class
