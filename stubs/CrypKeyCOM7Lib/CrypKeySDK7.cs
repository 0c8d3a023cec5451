// Stand-in for the CrypKey licence library (COM library CrypKeyCOM7Lib) that CCrypkey.vb calls.
// A CrypKey licence is bound to a site key that only the licence vendor issues; none can be had
// here, so this stand-in always refuses: no authorisation, no site key is accepted, no trial
// starts and no module is checked out. It writes no licence file. Only the called members are here.
using System.IO;

namespace CrypKeyCOM7Lib
{
    public enum CKRetCodeEnum
    {
        CK_SUCCESS = 0,
        CK_NOT_AUTHORIZED = -1,
        CK_FILE_NOT_FOUND = -2,
        CK_NOT_INITIALIZED = -3,
        CK_INVALID_SITE_KEY = -4,
        CK_TRIAL_REFUSED = -5,
    }

    public enum CKExplainEnum { CKInitializeError, CKAuthError, CKReadyToTryError, CKSaveSiteKeyError }

    public enum CKCheckOUTINModuleErrorEnum
    {
        CHECKOUTINMODULE_INITCRYPKEY_NOT_CALLED = -1,
        CHECKOUTINMODULE_MAX_SEATSPERTHREAD_EXCEEDED = -2,
        CHECKOUTINMODULE_NO_FREE_LICENSES = -3,
        CHECKOUTINMODULE_INVALID_HANDLE = -4,
    }

    public class CrypKeySDK7
    {
        private bool initialized;

        // Initialisation only opens the licence file named by the caller.
        public int InitCrypKey(string licenseFile, string masterKey, string userKey, int flags, int interval)
        {
            initialized = File.Exists(licenseFile);
            return (int)(initialized ? CKRetCodeEnum.CK_SUCCESS : CKRetCodeEnum.CK_FILE_NOT_FOUND);
        }

        public int GetAuthorization2(int useCount)
            => (int)(initialized ? CKRetCodeEnum.CK_NOT_AUTHORIZED : CKRetCodeEnum.CK_NOT_INITIALIZED);

        public int ReadyToTryDays(double level, int days, double version, int copies) => (int)CKRetCodeEnum.CK_TRIAL_REFUSED;

        public int SaveSiteKey(string siteKey) => (int)CKRetCodeEnum.CK_INVALID_SITE_KEY;

        // No site code can be made without the vendor's library.
        public int GetSiteCode(ref string siteCode)
        {
            siteCode = "";
            return (int)CKRetCodeEnum.CK_NOT_AUTHORIZED;
        }

        public int CheckOutModule(int module)
            => (int)(initialized ? CKCheckOUTINModuleErrorEnum.CHECKOUTINMODULE_NO_FREE_LICENSES : CKCheckOUTINModuleErrorEnum.CHECKOUTINMODULE_INITCRYPKEY_NOT_CALLED);

        public int CheckInModule(CKCheckOUTINModuleErrorEnum handle) => (int)CKCheckOUTINModuleErrorEnum.CHECKOUTINMODULE_INVALID_HANDLE;

        // No authorised licence: every field reads empty.
        public int GetLicenseFileString(string section, string key, ref string value, int length)
        {
            value = "";
            return (int)CKRetCodeEnum.CK_NOT_AUTHORIZED;
        }

        public void EndCrypKey() => initialized = false;

        public string ExplainErr(CKExplainEnum kind, object code)
        {
            int c;
            int.TryParse(System.Convert.ToString(code), out c);
            switch ((CKRetCodeEnum)c)
            {
                case CKRetCodeEnum.CK_SUCCESS: return "No error";
                case CKRetCodeEnum.CK_NOT_AUTHORIZED: return "This computer holds no CrypKey authorisation";
                case CKRetCodeEnum.CK_FILE_NOT_FOUND: return "Licence file not found";
                case CKRetCodeEnum.CK_NOT_INITIALIZED: return "CrypKey is not initialised";
                case CKRetCodeEnum.CK_INVALID_SITE_KEY: return "The site key is not valid for this computer";
                case CKRetCodeEnum.CK_TRIAL_REFUSED: return "No trial can be started";
                default: return "CrypKey error " + c + " (" + kind + ")";
            }
        }
    }
}
