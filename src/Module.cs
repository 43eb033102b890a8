using System.Windows.Forms;
using System.Threading;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

unsafe class Module
{
    [MethodImpl( MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig ), SuppressUnmanagedCodeSecurity]
    public static extern uint _WinMainCRTStartup();

    [System.STAThread]
    static int Main()
    {
        return WinMain( null, null, null, 0 );
    }

    public static unsafe int WinMain( HINSTANCE__* hInstance, HINSTANCE__* 
        hPrevInstance, sbyte* lpCmdLine, int nCmdShow )
    {
        // Windows Forms needs a single-threaded apartment before Application.Run creates any
        // controls. Main's [STAThread] gives it; setting it on a running thread throws under Mono,
        // so it is set only where the thread is not STA already.
        if( Thread.CurrentThread.GetApartmentState() != ApartmentState.STA )
            Thread.CurrentThread.ApartmentState = ApartmentState.STA;
        // Blocks until the form closes, and then 0 is returned.
        Application.Run( new TempConverter.FormTempConverter() );
        return 0;
    }
}
