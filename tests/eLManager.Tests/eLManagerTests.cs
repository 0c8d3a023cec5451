using System.Windows.Forms;
using CodeBase;
using Xunit;

namespace eLManager.Tests;

public class eLManagerTests
{
    private static CodeBase.eLManager Open(CodeBase.eLManager.FormUsageEnum usage)
    {
        var form = new CodeBase.eLManager { FormUsage = usage };
        form.Show();
        Application.DoEvents();
        return form;
    }

    // In each usage the window shows the status that elMod reports; the licence server stand-in
    // never activated this computer.
    [Theory]
    [InlineData("Normal")]
    [InlineData("Display")]
    [InlineData("Activate")]
    [InlineData("NetworkLicenseCheckOut")]
    [InlineData("CheckInExit")]
    [InlineData("GenerateHashCodeSetup")]
    public void EachUsageShowsTheLicenseStatus(string usageName)
    {
        var usage = (CodeBase.eLManager.FormUsageEnum)System.Enum.Parse(typeof(CodeBase.eLManager.FormUsageEnum), usageName);
        using var form = Open(usage);
        Assert.Contains("License Status: Not Activated", form.txtStatus.Text);
        if (usage == CodeBase.eLManager.FormUsageEnum.NetworkLicenseCheckOut)
            Assert.False(form.NetworkLicenseCheckedOut);
    }

    [Theory]
    [InlineData("")]
    [InlineData("ABC-123")]
    public void AnEmptyOrMalformedCodeIsRefusedBeforeTheServerIsAsked(string code)
    {
        using var form = Open(CodeBase.eLManager.FormUsageEnum.Activate);
        form.txtLicenseCode.Text = code;
        form.btnActivate.PerformClick();
        Assert.Contains("Activation failed: Not a license code", form.txtStatus.Text);
        Assert.DoesNotContain("licence server", form.txtStatus.Text);
        Assert.NotEqual(DialogResult.OK, form.DialogResult);
    }

    [Fact]
    public void AWellFormedCodeIsRefusedByTheServerAndTheWindowSaysSo()
    {
        using var form = Open(CodeBase.eLManager.FormUsageEnum.Activate);
        form.txtLicenseCode.Text = "0123456789ABCDEF0123456789ABCDEF";
        form.btnActivate.PerformClick();
        Assert.Contains("Activation failed: NSL: the licence server refuses the request", form.txtStatus.Text);
        Assert.NotEqual(DialogResult.OK, form.DialogResult);
    }
}
