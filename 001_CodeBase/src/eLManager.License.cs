using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace CodeBase;

/// <summary>
/// What the window shows and does in each usage. The licence work itself is elMod's, reached
/// through ILicenseOperations; a refusal is written to the status box with the reason given.
/// </summary>
internal partial class eLManager
{
    /// <summary>What the window is opened for; Load shows the controls of that usage.</summary>
    public FormUsageEnum FormUsage { get; set; }

    /// <summary>True once NetworkLicenseCheckOut usage has checked a network seat out.</summary>
    public bool NetworkLicenseCheckedOut { get; set; }

    /// <summary>The log of this window's licence operations; the Log button shows it.</summary>
    public string Logstring { get; set; }

    /// <summary>True when the user closed the window with Close (Cancel) instead of finishing.</summary>
    public bool CancelAndExit { get; set; }

    /// <summary>License codes to offer; the first fills the licence code box.</summary>
    public List<string> Keys { get; set; }

    /// <summary>The licence work. Unless handed in, Load finds CodeBase's implementation.</summary>
    internal ILicenseOperations License { get; set; }

    private static ILicenseOperations FindLicense()
    {
        Type type = Type.GetType("CodeBase.eLicenseOperations, CodeBase");
        return type == null ? null : (ILicenseOperations)Activator.CreateInstance(type, true);
    }

    private void eLManager_Load(object sender, EventArgs e)
    {
        License ??= FindLicense();
        if (License == null)
        {
            txtStatus.Text = "The licence library (CodeBase.exe) was not found beside this program.";
            btnActivate.Enabled = btnCheckOut.Enabled = btnCheckIn.Enabled = btnReturn.Enabled = btnLog.Enabled = false;
            return;
        }
        bool normal = FormUsage == FormUsageEnum.Normal;
        lblLicenseCode.Visible = txtLicenseCode.Visible = btnActivate.Visible = normal || FormUsage == FormUsageEnum.Activate;
        btnCheckOut.Visible = btnCheckIn.Visible = btnReturn.Visible = normal;
        if (Keys.Count > 0) txtLicenseCode.Text = Keys[0];

        string message = "";
        switch (FormUsage)
        {
            case FormUsageEnum.NetworkLicenseCheckOut:
                NetworkLicenseCheckedOut = License.CheckOut(ref message);
                Log(NetworkLicenseCheckedOut ? "Network license checked out" : "Check out failed: " + message);
                break;
            case FormUsageEnum.CheckInExit:
                Log(License.CheckIn(ref message) ? "Features checked in" : "Check in failed: " + message);
                Log(License.ReturnLicense(ref message) ? "License returned" : "Return failed: " + message);
                break;
            case FormUsageEnum.GenerateHashCodeSetup:
                Log("Computer ID: " + License.ComputerId());
                break;
        }
        ShowStatus();
    }

    private void elManager_FormClosing(object sender, FormClosingEventArgs e)
    {
        // As the program's own window (the standalone start), seats go back when it closes.
        if (FormUsage == FormUsageEnum.Normal) License?.End();
    }

    private void eLManager_ImeModeChanged(object sender, EventArgs e)
    {
        // The window takes only plain-text codes; the input method needs no handling.
    }

    private void btnActivate_Click(object sender, EventArgs e)
    {
        string message = "";
        if (License.Activate(txtLicenseCode.Text.Trim(), ref message))
        {
            Log("License activated: " + message);
            if (FormUsage == FormUsageEnum.Activate)
            {
                DialogResult = DialogResult.OK;
                Close();
                return;
            }
        }
        else
        {
            Log("Activation failed: " + message);
        }
        ShowStatus();
    }

    private void btnCheckOut_Click(object sender, EventArgs e)
    {
        string message = "";
        NetworkLicenseCheckedOut = License.CheckOut(ref message);
        Log(NetworkLicenseCheckedOut ? "Network license checked out" : "Check out failed: " + message);
        ShowStatus();
    }

    private void btnCheckIn_Click(object sender, EventArgs e)
    {
        string message = "";
        Log(License.CheckIn(ref message) ? "Features checked in" : "Check in failed: " + message);
        ShowStatus();
    }

    private void btnReturn_Click(object sender, EventArgs e)
    {
        string message = "";
        Log(License.ReturnLicense(ref message) ? "License returned" : "Return failed: " + message);
        ShowStatus();
    }

    private void btnLog_Click(object sender, EventArgs e) => License.ShowLog(Logstring);

    private void btnClose_Click(object sender, EventArgs e) => CancelAndExit = true;

    private void Log(string line) => Logstring += DateTime.Now.ToString("HH:mm:ss") + "  " + line + "\r\n";

    private void ShowStatus() => txtStatus.Text = License.Status() + "\r\n\r\n" + Logstring;
}
