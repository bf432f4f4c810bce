// Stand-in for Office's shared type libraries, as far as the add-in uses them: the ribbon interfaces of
// Microsoft.Office.Core (office.dll), the add-in connection interface of Extensibility (extensibility.dll)
// and IPictureDisp of stdole (stdole.dll). Declarations only: the host program implements IRibbonUI and
// IRibbonControl for the callbacks it makes.
using System;

namespace Microsoft.Office.Core
{
    public interface IRibbonExtensibility
    {
        string GetCustomUI(string RibbonID);
    }

    public interface IRibbonUI
    {
        void Invalidate();
        void InvalidateControl(string ControlID);
    }

    public interface IRibbonControl
    {
        string Id { get; }
        object Context { get; }
        string Tag { get; }
    }

    public enum MsoTriState { msoFalse = 0, msoTrue = -1 }
}

namespace Extensibility
{
    public enum ext_ConnectMode { ext_cm_AfterStartup = 0, ext_cm_Startup = 1, ext_cm_External = 2, ext_cm_CommandLine = 3 }
    public enum ext_DisconnectMode { ext_dm_HostShutdown = 0, ext_dm_UserClosed = 1 }

    public interface IDTExtensibility2
    {
        void OnConnection(object Application, ext_ConnectMode ConnectMode, object AddInInst, ref Array custom);
        void OnDisconnection(ext_DisconnectMode RemoveMode, ref Array custom);
        void OnAddInsUpdate(ref Array custom);
        void OnStartupComplete(ref Array custom);
        void OnBeginShutdown(ref Array custom);
    }
}

namespace stdole
{
    public interface IPictureDisp
    {
        int Handle { get; }
        int hPal { get; }
        short Type { get; }
        int Width { get; }
        int Height { get; }
    }
}
