/// <summary>
/// Holds the GUID, ProgID and file-name constants shared by the registration code. Its entry point
/// ignores the command-line arguments and runs the whole registration sequence exactly once.
/// </summary>
internal class Program
{
    internal const string GUID_CSIAPIV1 = "{F896D55D-8BDF-4232-B9AB-4B210897A81D}";
    internal const string PROGID_CSIAPIV1 = "ZenleLixAPIv1";
    internal const string PROGNAME = "SAP2000";
    internal const string GUID_GUI = "{6DCF683B-8140-4d11-9BCB-A37E23B3D8AD}";
    internal const string CLSID_APIOBJECT = "{B6B21850-FB75-41DE-85EC-BC9DBEC69BD3}";
    internal const string PROGID_APIOBJECT = "ZENLELIX.SAP2000.API.SapObject";
    internal const string GUID_PROGV2 = "{AADDD124-B054-4C6E-A088-711A06245B57}";
    internal const string PROGID_PROGV2 = "SAP2000v1";

    private static void Main(string[] args)
    {
        cRegister.Register();
    }
}
