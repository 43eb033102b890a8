using System.Windows.Forms;
using System.Threading;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

unsafe class Module
{
    [MethodImpl( MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig ), SuppressUnmanagedCodeSecurity]
    public static extern uint _WinMainCRTStartup();

    public static unsafe int WinMain( HINSTANCE__* hInstance, HINSTANCE__* 
        hPrevInstance, sbyte* lpCmdLine, int nCmdShow )
    {
        // Windows Forms needs a single-threaded apartment, so the state must be set before
        // Application.Run creates any controls.
        Thread.CurrentThread.ApartmentState = ApartmentState.STA;
        // Blocks until the form closes, and then 0 is returned.
        Application.Run( new TempConverter.FormTempConverter() );
        return 0;
    }
}
