// Stand-in for the eLicense library wrapper `Shafer` that elMod.vb calls (the client of a licence
// server, shipped as AFTeLicense.dll). No licence server can be reached from here, so this
// stand-in answers in its place and always refuses: the product is never activated, no feature is
// authorised, nothing is checked out, no trial runs, and no licence or registration file is
// written. Only the members that elMod calls are here.
using System;

public class Shafer
{
    public enum Errors
    {
        NSL_SUCCESS = 0,
        NSL_E_NO_CONNECTION = -1,
        NSL_E_REFUSED = -7,
        NSL_E_NOT_INITIALIZED = -2,
        NSL_E_NO_LICENSE = -3,
        NSL_E_NO_FIELD = -4,
        SHAFER_E_NO_SUBSCRIPT_EXPIRY = -5,
        SHAFER_E_NO_TRIAL = -6,
    }

    public enum LicenseStatus
    {
        PROD_UNDETERMINED = 0,
        PROD_AUTHORIZED = 1,
        PROD_CONCURRENT = 2,
        PROD_INTRIAL = 3,
        PROD_EXPIRED = -1,
        PROD_PRODEXPIRED = -2,
        PROD_SUBSCRIPTION_EXPIRED = -3,
        PROD_PRODINACTIVE = -4,
        PROD_RETURNED_LICENSE = -5,
        PROD_BTCOUNTER = -6,
        PROD_DATE_SET_BACK_TOO_FAR = -7,
        PROD_LICENSE_DOESNT_VERIFY = -8,
        PROD_COMPUTERIDALREADYACTIVE = -9,
    }

    // A feature counts as checked out when its status is above zero (elMod.IsAnyFeatueCheckedOut).
    public enum FEATSTATUS
    {
        FEATSTATUS_UNSET = 0,
        FEATSTATUS_AUTH = 1,
        FEATSTATUS_UNAUTH = -1,
        FEATSTATUS_EXPIRED = -2,
        FEATSTATUS_DENIED = -3,
        FEATSTATUS_ERROR = -4,
        FEATSTATUS_UNKNOWN = -5,
    }

    public enum PrivacyValues { OFF = 0, ON_NO_UPDATES = 1 }

    private bool initialized;
    private static int privacy = (int)PrivacyValues.OFF;

    public static int GetErrorMessage(int code, ref string message)
    {
        switch ((Errors)code)
        {
            case Errors.NSL_SUCCESS: message = "NSL: success"; break;
            case Errors.NSL_E_NO_CONNECTION: message = "NSL: no connection to the licence server"; break;
            case Errors.NSL_E_REFUSED: message = "NSL: the licence server refuses the request"; break;
            case Errors.NSL_E_NOT_INITIALIZED: message = "NSL: the licence library is not initialised"; break;
            case Errors.NSL_E_NO_LICENSE: message = "NSL: this computer holds no licence"; break;
            case Errors.NSL_E_NO_FIELD: message = "NSL: the licence has no such field"; break;
            case Errors.SHAFER_E_NO_SUBSCRIPT_EXPIRY: message = "NSL: the licence has no subscription expiry"; break;
            case Errors.SHAFER_E_NO_TRIAL: message = "NSL: no trial is running"; break;
            default: message = "NSL: error " + code; break;
        }
        return (int)Errors.NSL_SUCCESS;
    }

    public int init(int customerId, int productId, uint x, uint y, uint z, bool expirationTimestamp)
    {
        initialized = true;
        return (int)Errors.NSL_SUCCESS;
    }

    // No licence was ever activated on this computer.
    public int GetLicenseStatus(ref LicenseStatus status)
    {
        if (!initialized) return (int)Errors.NSL_E_NOT_INITIALIZED;
        status = LicenseStatus.PROD_EXPIRED;
        return (int)Errors.NSL_SUCCESS;
    }

    // The stand-in answers in place of the licence server, and refuses.
    public int NSLTestInternetConnection() => (int)Errors.NSL_SUCCESS;
    public int GetLicense(string licenseCode, string registration) => (int)Errors.NSL_E_REFUSED;
    public int ReturnLicense(string licenseCode) => (int)Errors.NSL_E_REFUSED;

    public int GetFeatureStatus(string featureCode, ref int status)
    {
        status = (int)FEATSTATUS.FEATSTATUS_UNAUTH;
        return initialized ? (int)Errors.NSL_SUCCESS : (int)Errors.NSL_E_NOT_INITIALIZED;
    }

    public int CheckoutFloatingFeature(string licenseCode, string featureCode, ref int status)
    {
        status = (int)FEATSTATUS.FEATSTATUS_UNAUTH;
        return (int)Errors.NSL_E_REFUSED;
    }

    public int CheckinFloatingFeature(string licenseCode, string featureCode) => (int)Errors.NSL_E_REFUSED;

    public int GetAAFieldValue(string field, ref string value)
    {
        value = null;
        return (int)Errors.NSL_E_NO_LICENSE;
    }

    public int GetSubscriptionExpiryDate(ref string date)
    {
        date = null;
        return (int)Errors.SHAFER_E_NO_SUBSCRIPT_EXPIRY;
    }

    public int GetSubscriptionExpirySecs(ref int seconds)
    {
        seconds = 0;
        return (int)Errors.SHAFER_E_NO_SUBSCRIPT_EXPIRY;
    }

    public int GetTrialExpiryDate(ref string date)
    {
        date = null;
        return (int)Errors.SHAFER_E_NO_TRIAL;
    }

    public int GetTrialExpirySecs(ref int seconds)
    {
        seconds = 0;
        return (int)Errors.SHAFER_E_NO_TRIAL;
    }

    public int ApplicationStart(string user, string language, string version, string build, string edition, string status)
        => (int)Errors.NSL_E_REFUSED;

    public int ApplicationEndNSL()
    {
        initialized = false;
        return (int)Errors.NSL_SUCCESS;
    }

    public int NSAGetComputerID(ref string computerId)
    {
        computerId = Environment.MachineName.ToUpperInvariant();
        return (int)Errors.NSL_SUCCESS;
    }

    // The library cannot tell a hypervisor here; the caller reads Nothing as none detected.
    public int NSLGetVMInfo(ref uint hypervisor, ref string name)
    {
        hypervisor = 0;
        name = null;
        return (int)Errors.NSL_SUCCESS;
    }

    public int SetPrivacy(PrivacyValues value)
    {
        privacy = (int)value;
        return (int)Errors.NSL_SUCCESS;
    }

    public static int NSASetPrivacy(int value)
    {
        privacy = value;
        return (int)Errors.NSL_SUCCESS;
    }

    public static int NSAGetPrivacy() => privacy;

    public static int NSAAppStart(byte[] clientData, byte[] info, ref uint transactionId)
    {
        transactionId = 0;
        return (int)Errors.NSL_E_REFUSED;
    }

    public static int NSASysInfo(byte[] user, byte[] language, byte[] version, byte[] build, byte[] edition,
                                 byte[] status, byte[] application, ref uint transactionId)
    {
        transactionId = 0;
        return (int)Errors.NSL_E_REFUSED;
    }

    public static int NSASendCache(byte[] user, uint transactionId) => (int)Errors.NSL_E_REFUSED;
}
