// Stand-in for the Windows SDK's instance handle struct, which C# lacks: Module.WinMain takes
// pointers to it and never reads them.
public struct HINSTANCE__
{
}
