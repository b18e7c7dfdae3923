' Reads and writes application settings in the config file named after the calling assembly's
' location, and can store values as hex-encoded Rijndael ciphertext. The first method to run
' creates the one shared ConfigurationMenager and loads the settings, and every later call reuses
' it. The overloads without a flag choose plain or encrypted mode from the DataEncription setting
' and pass that choice to the overloads that take it explicitly. A DataEncription value of "do"
' becomes "True" on first load, so from then on values in that process go through encryption.
Imports System.Reflection
Imports System.Security.Cryptography
Imports AlreLor.ApplicationBuildingBlocks
Imports AlreLor.ApplicationBuildingBlocks.Configuration
Imports AlreLor.ApplicationBuildingblocks.Cryptography

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
''' <summary>
''' Has only shared members, and the private constructor keeps it from being instantiated.
''' </summary>
Public NotInheritable Class MyAppSettings

    ''' <summary>
    ''' Nothing means the settings are not loaded yet; whichever of the four accessors runs first
    ''' creates it.
    ''' </summary>
    Private Shared m_ConfigurationMenager As ConfigurationMenager = Nothing


    Private Sub New()

    End Sub

    ''' <summary>
    ''' This changes the flag only in memory; it reaches the file on the next SaveAppSettings from
    ''' SetAppConfig.
    ''' </summary>
    Private Shared Sub DoAppConfigDataEncription()
        m_ConfigurationMenager.AppSettings.Set("DataEncription", "True")
    End Sub

    Private Shared Function GetAppConfig(ByVal key As String) As String
        If m_ConfigurationMenager Is Nothing Then
            m_ConfigurationMenager = New ConfigurationMenager(Assembly.GetCallingAssembly.Location + ".config")
            m_ConfigurationMenager.LoadAppSettings()
            ' The DataEncription key has to be present because its value is lowercased and trimmed
            ' before the test, so " DO " also matches.
            If (m_ConfigurationMenager.AppSettings.Get("DataEncription")).ToLower.Trim = "do" Then
                DoAppConfigDataEncription()
            End If
        End If
        ' Any other value, such as "False" or "yes", reads the stored text as it is.
        If (m_ConfigurationMenager.AppSettings.Get("DataEncription")).ToLower.Trim = "true" Then
            Return GetAppConfig(key, True)
        Else
            Return GetAppConfig(key, False)
        End If

    End Function
    Private Shared Function GetAppConfig(ByVal key As String, ByVal encripted As Boolean) As String
        Dim value As String
        Dim crypto As Symmetric
        Dim cryptoData As Data

        If m_ConfigurationMenager Is Nothing Then
            m_ConfigurationMenager = New ConfigurationMenager(Assembly.GetCallingAssembly.Location + ".config")
            m_ConfigurationMenager.LoadAppSettings()
            If (m_ConfigurationMenager.AppSettings.Get("DataEncription")).ToLower.Trim = "do" Then
                DoAppConfigDataEncription()
            End If
        End If

        If encripted Then
            value = m_ConfigurationMenager.AppSettings.Get(key)
            cryptoData = New Data
            ' The stored text is taken as hex ciphertext, and the provider and key text match
            ' SetAppConfig, so only values written with encrypt True decrypt correctly.
            cryptoData.Hex = value
            crypto = New Symmetric(Symmetric.Provider.Rijndael, True)
            crypto.Key.Text = "<ENCRYPTION_KEY>"
            Return (crypto.Decrypt(cryptoData)).Text
        Else
            Return m_ConfigurationMenager.AppSettings.Get(key)
        End If
    End Function

    Private Shared Sub SetAppConfig(ByVal key As String, ByVal value As String)

        If m_ConfigurationMenager Is Nothing Then
            m_ConfigurationMenager = New ConfigurationMenager(Assembly.GetCallingAssembly.Location + ".config")
            m_ConfigurationMenager.LoadAppSettings()
            If (m_ConfigurationMenager.AppSettings.Get("DataEncription")).ToLower.Trim = "do" Then
                DoAppConfigDataEncription()
            End If
        End If
        If (m_ConfigurationMenager.AppSettings.Get("DataEncription")).ToLower.Trim = "true" Then
            SetAppConfig(key, value, True)
        Else
            SetAppConfig(key, value, False)
        End If
        m_ConfigurationMenager.SaveAppSettings()

    End Sub

    Private Shared Sub SetAppConfig(ByVal key As String, ByVal value As String, ByVal encript As Boolean)
        Dim crypto As Symmetric
        Dim cryptoData As Data

        If m_ConfigurationMenager Is Nothing Then
            m_ConfigurationMenager = New ConfigurationMenager(Assembly.GetCallingAssembly.Location + ".config")
            m_ConfigurationMenager.LoadAppSettings()
            If (m_ConfigurationMenager.AppSettings.Get("DataEncription")).ToLower.Trim = "do" Then
                DoAppConfigDataEncription()
            End If
        End If

        If encript Then
            cryptoData = New Data
            crypto = New Symmetric(Symmetric.Provider.Rijndael, True)
            crypto.Key.Text = "<ENCRYPTION_KEY>"
            cryptoData.Text = value
            ' The ciphertext is stored as hex so that it fits in a text setting.
            m_ConfigurationMenager.AppSettings.Set(key, (crypto.Encrypt(cryptoData)).Hex())
        Else
            m_ConfigurationMenager.AppSettings.Set(key, value)
        End If
        ' Each write is saved to the file at once, so this overload also persists when it is
        ' called on its own.
        m_ConfigurationMenager.SaveAppSettings()
    End Sub

End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
