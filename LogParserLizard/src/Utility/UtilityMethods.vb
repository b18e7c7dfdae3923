Option Explicit On 

Imports System.Text.RegularExpressions
Imports System.Reflection

Namespace Utility
Public Class UtilityMethods

    ''' <summary>
    ''' Dumps the object to an xml string. NOTE: This is a quick dump that only gets public properties without parameters
    ''' </summary>
    Public Shared Function DumpObject(ByVal obj As Object) As String
        Dim xdoc As New System.Xml.XmlDocument
        Dim xobj As System.Xml.XmlElement = xdoc.CreateElement("Object")
        xobj.SetAttribute("ObjectType", obj.GetType.Name)
        For Each pi As PropertyInfo In obj.GetType.GetProperties
            ' Only getters without parameters are used, so indexers such as Item are skipped
            ' rather than read with a missing index.
            If pi.GetGetMethod.GetParameters.Length = 0 Then
                Try
                    Dim xprop As System.Xml.XmlElement = xdoc.CreateElement(pi.Name)
                    xprop.SetAttribute("Type", pi.PropertyType.Name)
                    Dim val As Object = pi.GetValue(obj, Nothing)
                    If val Is Nothing Then
                        ' SetObject turns this marker back into Nothing, so a string whose text is
                        ' "(null)" also comes back as Nothing.
                        xprop.InnerText = "(null)"
                    Else
                        ' Values are kept as ToString text; any type not listed in SetObject is
                        ' restored by its type converter.
                        xprop.InnerText = val.ToString
                    End If
                    xobj.AppendChild(xprop)
                Catch ex As Exception
                    ' A getter that throws only drops that one property from the dump; the message
                    ' box appears only while a debugger is attached.
                    If System.Diagnostics.Debugger.IsAttached Then
                        MsgBox(ex.Message)
                    End If
                End Try
            End If
        Next
        xdoc.AppendChild(xobj)
        Return xdoc.OuterXml
    End Function

    ''' <summary>
    ''' Sets the object properties to the xml created by the DumpObject function Note: This is a quick dump that only sets public writable properties without parameters
    ''' </summary>
    Public Shared Sub SetObject(ByRef obj As Object, ByVal obdump As String)
        Dim xdoc As New System.Xml.XmlDocument
        xdoc.LoadXml(obdump)
        Dim xobj As System.Xml.XmlElement = xdoc.SelectSingleNode("Object")
        ' Only the short type name is compared, without the namespace.
        If xobj.GetAttribute("ObjectType") <> obj.GetType.Name Then
            Throw New ArgumentException("Object type mismatch in function SetObject")
        End If
        For Each pi As PropertyInfo In obj.GetType.GetProperties
            ' The dump also holds read-only properties, which are left as they are.
            If pi.CanWrite AndAlso pi.GetGetMethod.GetParameters.Length = 0 Then
                ' Properties absent from the dump keep their current value.
                Dim xprop As System.Xml.XmlElement = xobj.SelectSingleNode(pi.Name)
                If xprop IsNot Nothing Then
                    If xprop.InnerText = "(null)" Then
                        pi.SetValue(obj, Nothing, Nothing)
                        Continue For
                    End If
                    Dim valType As String = xprop.GetAttribute("Type")
                    ' Types are matched by short name, e.g. "Int32", "DateTime", "Boolean".
                    If valType = GetType(Integer).Name Then
                        Dim val As Integer = CInt(xprop.InnerText)
                        pi.SetValue(obj, val, Nothing)
                    ElseIf valType = GetType(Double).Name Then
                        Dim val As Double = CDbl(xprop.InnerText)
                        pi.SetValue(obj, val, Nothing)
                    ElseIf valType = GetType(Decimal).Name Then
                        Dim val As Decimal = CDec(xprop.InnerText)
                        pi.SetValue(obj, val, Nothing)
                    ElseIf valType = GetType(Date).Name Then
                        Dim val As Date = CDate(xprop.InnerText)
                        pi.SetValue(obj, val, Nothing)
                    ElseIf valType = GetType(Boolean).Name Then
                        Dim val As Boolean = CBool(xprop.InnerText)
                        pi.SetValue(obj, val, Nothing)
                    Else
                        ' Other types, such as Long, Single or an enum, are read back by their type
                        ' converter; a type that has none from text takes the text itself.
                        Dim val As Object = xprop.InnerText
                        Dim converter As System.ComponentModel.TypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(pi.PropertyType)
                        If converter.CanConvertFrom(GetType(String)) Then val = converter.ConvertFromString(xprop.InnerText)
                        pi.SetValue(obj, val, Nothing)
                    End If
                End If
            End If
        Next
    End Sub

    Public Shared Function ReplaceString(ByVal sourceString As String, ByVal oldValue As String, ByVal newValue As String, ByVal isCaseSensitive As Boolean) As String
        Dim options As RegexOptions
        ' ** IIf checks for the isCaseSensitive condition
        options = _
         CType(IIf(isCaseSensitive = True, RegexOptions.None, RegexOptions.IgnoreCase), RegexOptions)
        ' ** Replace oldValue with newVaue.
        ' ** "$" is doubled so that newValue is inserted as written, not read as substitutions.
        Return Regex.Replace(sourceString, Regex.Escape(oldValue), newValue.Replace("$", "$$"), options)
    End Function

End Class
End Namespace
