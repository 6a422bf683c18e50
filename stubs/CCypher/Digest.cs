// Stand-in for the CCypher COM signing component (Digest/DigestClass): no signing device or certificate store is here, so every
// operation leaves its error for GetLastError and IsActivated answers false, as the component does when it is not installed/registered.
namespace CCypher
{
    public enum enumErrorClass { ERROR_NO_ERROR = 0, ERROR_DEVICE = 1 }
    public enum enumHashType { HASH_SHA256 = 0 }
    public enum enumKeyType { KEY_TYPE_ENCRYPTION = 0 }
    public enum enumASN1Type { ASN1_TYPE_UTCTIME = 0 }
    public enum enumP7kType { P7K_TYPE_ENVELOPED = 0, P7K_TYPE_ENCRYPTED = 1, P7K_TYPE_DETACHED = 2 }
    public enum enumP7xFormatType { P7X_FORMAT_P7M_P7S = 0 }
    public enum enumCRLStatus { CRL_STATUS_GOOD = 0 }
    public enum enumSecurityMode { SECURITY_MODE_ENABLE = 0 }
    public enum enumCertInfoCategory { CERT_INFO_CATEGORY_SUBJECT = 0, CERT_INFO_CATEGORY_VALIDITY = 1 }
    public enum enumCertInfoItem { CERT_INFO_ITEM_UID, CERT_INFO_ITEM_GIVENNAME, CERT_INFO_ITEM_SURNAME, CERT_INFO_ITEM_EMAIL, CERT_INFO_ITEM_STARTDATE, CERT_INFO_ITEM_ENDDATE, CERT_INFO_ITEM_CERTHANDLER }
    public enum enumPropertyName { SMARTCARD_PROPERTY_CODICE_FISCALE, SMARTCARD_PROPERTY_CERT_AUTHORITY_KEY_ID, SMARTCARD_PROPERTY_COUNTRY }
    public enum enumPARAM { PARAM_CURRENT_OWNER, PARAM_CSP_ENGINE_LOG, PARAM_USE_INTERNET_CACHE, PARAM_PKI_USE_STACKED_KEY_EXCHANGE, PARAM_SECURITY_MODE, PARAM_CURRENT_CERT_CHECK_DISABLE }

    public class Digest
    {
        private const string NESSUN_DISPOSITIVO = "Componente di firma digitale non disponibile: nessun dispositivo di firma o certificato presente.";
        private string lastError = string.Empty;

        private void Fallito() { lastError = NESSUN_DISPOSITIVO; }

        public bool IsActivated() { return false; }
        public bool IsLogon { get { return false; } }

        public void GetLastError(ref enumErrorClass errorClass, ref int errorCode, ref string description)
        {
            errorClass = lastError.Length == 0 ? enumErrorClass.ERROR_NO_ERROR : enumErrorClass.ERROR_DEVICE;
            errorCode = lastError.Length == 0 ? 0 : -1;
            description = lastError;
        }

        public void ShowTsaAccounts() { Fallito(); }
        public void OpenDb(string path) { Fallito(); }
        public void SetParam(enumPARAM param, object value) { Fallito(); }
        public void GetParam(enumPARAM param, ref object value) { Fallito(); }
        public void Logon(int flags) { Fallito(); }
        public void UnattendedLogon(string pin, int timeout) { Fallito(); }
        public object GetSmartCardProperty(enumPropertyName name) { Fallito(); return string.Empty; }
        public void GetSmartCardCertificate(string filter, enumKeyType keyType, ref int idCertificate, ref int idKey) { Fallito(); }
        public void CalculateSHA256(string path, ref object digest) { Fallito(); }
        public void DigestInit(enumHashType hashType, object digest, ref int handle) { Fallito(); }
        public void DigestFree(int handle) { Fallito(); }

        public void P7kNew(ref int handle) { Fallito(); }
        public void P7kFree(int handle) { Fallito(); }
        public void P7kLoadFromFile(string path, int flags, ref int handle) { Fallito(); }
        public void P7kLoadFromBuf(object buffer, int flags, ref int handle) { Fallito(); }
        public void P7kSaveToFile(int handle, string path) { Fallito(); }
        public void P7kSaveToBuf(int handle, ref object buffer) { Fallito(); }
        public void P7kGetType(int handle, ref enumP7kType type) { Fallito(); }
        public void P7kSetType(int handle, enumP7kType type) { Fallito(); }
        public void P7kVerify(int handle) { Fallito(); }
        public void P7kGetSignatureCount(int handle, ref int count) { Fallito(); }
        public void P7kGetSignerInfo(int handle, int index, ref enumHashType hashType, ref object signer) { Fallito(); }
        public void P7kGetSignAttribute(int handle, int signer, int index, string oid, ref enumASN1Type type, ref object value) { Fallito(); }
        public void P7kSetSignAttribute(int handle, int signer, string oid, enumASN1Type type, object value) { Fallito(); }
        public void P7kAddSignature(int handle, enumHashType hashType, int idCertificate) { Fallito(); }
        public void P7kContentInit(int handle) { Fallito(); }
        public void P7kContentFinish(int handle) { Fallito(); }
        public void P7kContentWriteFromFile(int handle, string path) { Fallito(); }
        public void P7kContentWriteFromBuf(int handle, object buffer) { Fallito(); }
        public void P7kContentReadToFile(int handle, string path) { Fallito(); }
        public void P7kContentReadToBuf(int handle, ref object buffer, int flags) { Fallito(); }

        public void P7xNew(ref int handle) { Fallito(); }
        public void P7xFree(int handle) { Fallito(); }
        public void P7xLoadFromFile(string path, ref int handle) { Fallito(); }
        public void P7xSaveToFile(int handle, string path) { Fallito(); }
        public void P7xSetFormat(int handle, enumP7xFormatType format, bool flag1, bool flag2) { Fallito(); }
        public void P7xAddTS(int handle, int flags) { Fallito(); }
        public void P7xContentWriteFromBuf(int handle, object buffer, string name) { Fallito(); }
        public void P7xContentReadToBuf(int handle, ref object buffer, int flags) { Fallito(); }

        public void tsGetNew(int flags, int digest, ref int handle) { Fallito(); }
        public void tsSaveToFile(int handle, string path) { Fallito(); }

        public void x509LoadFromBuf(object buffer, ref int handle) { Fallito(); }
        public void x509LoadFromDatabase(int idCertificate, ref int handle) { Fallito(); }
        public void x509Free(int handle) { Fallito(); }
        public void x509GetInfo(int handle, enumCertInfoCategory category, enumCertInfoItem item, ref string info) { Fallito(); }
        public void x509CRLStatus(int handle, ref enumCRLStatus status, ref string reason, ref object time) { Fallito(); }
    }

    public class DigestClass : Digest
    {
    }
}
