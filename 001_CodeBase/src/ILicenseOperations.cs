namespace CodeBase;

/// <summary>
/// The licence work that the eLManager window shows and does. CodeBase implements it over elMod
/// (class CodeBase.eLicenseOperations); the window finds that class at run time, so this assembly
/// needs no reference to CodeBase and CodeBase can refer to this one.
/// </summary>
public interface ILicenseOperations
{
    /// <summary>License status, type, expiry and features, as elMod reports them.</summary>
    string Status();

    /// <summary>Activates the licence code at the licence server; the message says why not.</summary>
    bool Activate(string licenseCode, ref string message);

    /// <summary>Checks this program's network features out (a seat), or in again.</summary>
    bool CheckOut(ref string message);
    bool CheckIn(ref string message);

    /// <summary>Returns the licence to the server, so that another computer can use it.</summary>
    bool ReturnLicense(ref string message);

    /// <summary>The computer ID that the licence is bound to (for setup).</summary>
    string ComputerId();

    /// <summary>Shows the text in the log window.</summary>
    void ShowLog(string text);

    /// <summary>Returns network seats when the program ends.</summary>
    void End();
}
