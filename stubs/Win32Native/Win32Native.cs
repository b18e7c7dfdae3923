// Stands in for the Win32, ATL and MFC native declarations that Module.cs was compiled against
// (handles, structs and classes of the Windows headers and of the library's own native part).
// They are plain empty value types, so Module.cs builds; nothing calls them on this platform.

public struct HWND__
{
}

public struct HDC__
{
}

public struct HINSTANCE__
{
}

public struct HMENU__
{
}

public struct HICON__
{
}

public struct HFONT__
{
}

public struct tagRECT
{
}

public struct tagPAINTSTRUCT
{
}

public struct tagLOGFONTA
{
}

public struct _devicemodeA
{
}

public struct _OSVERSIONINFOA
{
}

public struct CRect
{
}

public struct CObject
{
}

public struct CRuntimeClass
{
}

public struct AFX_EXCEPTION_LINK
{
}

namespace ATL
{
    public struct CTrace
    {
    }

    public struct CTraceFileAndLineInfo
    {
    }

    public struct CTraceCategory
    {
    }

    public struct CStringData
    {
    }

    public struct CW2AEX
    {
    }

    public struct CTempBuffer
    {
    }

    public struct CStringT
    {
    }

    public struct CSimpleStringT
    {
    }

    namespace _ATL_SAFE_ALLOCA_IMPL
    {
        public struct CAtlSafeAllocBufferManager
        {
            public struct CAtlSafeAllocBufferNode
            {
            }
        }
    }
}

namespace AlreLor.Win.XMessageBoxClasses
{
    public struct CDialogItem
    {
    }
}
