// Utility.ModuleNomiStandardTelerik was not in the repo: the standard version numbers that AssemblyInfo names, taken from the version the suite reports (ClsFramework 8.4.0).
using GestoreFramework;

namespace Utility
{
    public static class ModuleNomiStandardTelerik
    {
        public static class VersioniStandard
        {
            public const string Assembly = ClsFramework.BF_VERSIONE_LIV1 + "." + ClsFramework.BF_VERSIONE_LIV2 + "." + ClsFramework.BF_VERSIONE_LIV3 + ".0";
            public const string File = Assembly;
        }
    }
}
