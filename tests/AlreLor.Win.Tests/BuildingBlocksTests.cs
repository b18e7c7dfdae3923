/*
 * Checks three helpers against real files: logging an exception writes it to the log file in the
 * Logs folder under the base directory, saving app settings through ConfigurationMenager keeps the
 * rest of the configuration file, and Symmetric encryption round-trips through hex when both
 * instances are given the same key text. Each test puts a new Guid into its message or file name,
 * so it finds only its own output.
 */
using System;
using System.IO;
using AlreLor.ApplicationBuildingBlocks;
using AlreLor.ApplicationBuildingBlocks.Configuration;
using AlreLor.ApplicationBuildingBlocks.Cryptography;
using Xunit;

public class BuildingBlocksTests
{
    [Fact]
    public void LogExceptionWritesToTheFileThatIsSent()
    {
        Exception ex;
        // Throwing and catching gives the exception a stack trace, which names this test method
        // and is checked below; the Guid keeps an older entry in the same log file from satisfying
        // the asserts.
        try { throw new InvalidOperationException("query failed " + Guid.NewGuid()); }
        catch (InvalidOperationException e) { ex = e; }

        LogHelper.LogException(ex);

        string log = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Logs", "AlreLor Log Parser_Log.log"));
        // The search starts at the first " ERROR " in the file, and the asserts expect the message
        // followed on the next line by the exception's type and message.
        int at = log.IndexOf(" ERROR ");
        Assert.True(at > 0);
        Assert.Contains(ex.Message + Environment.NewLine + "System.InvalidOperationException: " + ex.Message, log.Substring(at));
        Assert.Contains(nameof(LogExceptionWritesToTheFileThatIsSent), log.Substring(at));
    }

    [Fact]
    public void SavedSettingsAreReadBackAndTheRestOfTheFileStays()
    {
        string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".config");
        // The mailSettings element is checked at the end to show that saving rewrites appSettings
        // without dropping other sections.
        File.WriteAllText(file, "<configuration><system.net><mailSettings /></system.net>" +
            "<appSettings><add key=\"DataEncription\" value=\"do\" /></appSettings></configuration>");
        var manager = new ConfigurationMenager(file);
        manager.LoadAppSettings();
        manager.AppSettings.Set("DataEncription", "True");
        // "Server" is not in the file yet, so this Set adds a new key that must also be written.
        manager.AppSettings.Set("Server", "logs");
        manager.SaveAppSettings();

        // A fresh instance loads from the file, so the asserts see what was written to disk and
        // not the first manager's memory.
        var again = new ConfigurationMenager(file);
        again.LoadAppSettings();
        Assert.Equal("True", again.AppSettings.Get("DataEncription"));
        Assert.Equal("logs", again.AppSettings.Get("Server"));
        Assert.Contains("<mailSettings />", File.ReadAllText(file));
        File.Delete(file);
    }

    [Fact]
    public void EncryptedHexDecryptsWithTheSameKeyText()
    {
        var plain = new Data { Text = "secret value" };
        var symmetric = new Symmetric(Symmetric.Provider.Rijndael, true);
        symmetric.Key.Text = "<ENCRYPTION_KEY>";
        string hex = symmetric.Encrypt(plain).Hex;
        Assert.NotEqual(plain.Hex, hex);

        var stored = new Data { Hex = hex };
        // A second instance holding only the hex and the same key text must recover the text, so
        // decryption does not depend on state kept by the first instance.
        var other = new Symmetric(Symmetric.Provider.Rijndael, true);
        other.Key.Text = "<ENCRYPTION_KEY>";
        Assert.Equal("secret value", other.Decrypt(stored).Text);
    }
}
