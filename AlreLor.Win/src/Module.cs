/*
 * Gives managed code direct access to the memory layouts of native string, text-conversion, trace
 * and scratch-buffer objects by reading and writing fields at fixed byte offsets, and declares the
 * native Win32, C runtime and MFC functions that these helpers and other code call. A string
 * object holds a pointer to its characters; GetStringData steps back from it to the header, which
 * is cloned on copy and released on destruction. Wide-to-multibyte conversions and temporary
 * buffers both keep a data pointer at offset 0, and at destruction they compare it with the
 * address p+4 to decide whether a heap block must be freed. Allocation and conversion failures
 * become HRESULT values passed to ThrowHResult. SetPlatformThunk keeps its platform check in the
 * static fields IsWin9xGuard and IsWin9x, which persist across calls.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

internal partial class Module
{
    // Methods
    public static unsafe void* AllocateBytes(uint nBytes)
    {
        // malloc returns null on failure, and AllocateTempBufferHeap checks for that. AllocateBytes
        // itself reports nothing.
        return malloc(nBytes);
    }

    /// <summary>
    /// Releases a block obtained from AllocateBytes. FreeTempBufferHeap calls it with whatever
    /// pointer a temp buffer holds, which is zero if nothing was allocated, and free on a null
    /// pointer does nothing.
    /// </summary>
    public static unsafe void FreeBytes(void* p)
    {
        free(p);
    }

    /// <summary>
    /// Atomically replaces the pointer stored at pp with pNew and returns the pointer that was
    /// there before. It does this by treating the slot as an int and calling InterlockedExchange on
    /// it.
    /// </summary>
    public static unsafe void* InterlockedExchangePointer(void** pp, void* pNew)
    {
        return (void*)InterlockedExchange((int*)pp, (int)pNew);
    }

    public static uint gr()
    {
        return 3u;
    }

    /// <summary>
    /// Forwards a formatted trace request to AtlTraceVA. The first argument comes from the int at
    /// byte offset 4 of the CTrace object, and the other arguments, including the argument-list
    /// pointer args, pass through unchanged.
    /// </summary>
    public static unsafe void TraceV(ATL.CTrace* p, sbyte* pszFileName, int nLine, uint dwCategory, uint nLevel, sbyte* pszFmt, sbyte* args)
    {
        AtlTraceVA((uint)*(int*)(checked((nint)unchecked((ulong)p + 4))), pszFileName, nLine, dwCategory, nLevel, pszFmt, args);
    }

    /// <summary>
    /// Fills a file-and-line record in place, with the file name pointer at offset 0 and the line
    /// number at offset 4. It returns p so the caller can use the result directly as the
    /// initialized object.
    /// </summary>
    [SpecialName]
    public static unsafe ATL.CTraceFileAndLineInfo* InitTraceFileAndLineInfo(ATL.CTraceFileAndLineInfo* p, sbyte* pszFileName, int nLineNo)
    {
        *(int*)p = (int)pszFileName;
        *(int*)(checked((nint)unchecked((ulong)p + 4))) = nLineNo;
        return p;
    }

    /// <summary>
    /// Reads the category value stored at offset 0 of a CTraceCategory and returns it reinterpreted
    /// as unsigned, so a negative stored int comes back as a large uint.
    /// </summary>
    public static unsafe uint GetTraceCategoryValue(ATL.CTraceCategory* p)
    {
        return (uint)(*(int*)p);
    }

    public static void ThrowLastWin32Error()
    {
        uint num;
        // The last error must be read before any other native call, because such a call could
        // overwrite the thread's last-error value before it is converted.
        num = GetLastError();
        // A positive Win32 error is turned into an HRESULT: the low 16 bits are kept, facility 7
        // is set in bits 16 to 22, and the severity bit is set. For example, error 5 becomes
        // 0x80070005. A zero or an already negative value is passed to ThrowHResult unchanged.
        ThrowHResult(((int)num > 0) ? unchecked((int)((num & 65535u) | 458752u | 2147483648u))
                                    : unchecked((int)num));
    }

    /// <summary>
    /// The character buffer starts 16 bytes past the CStringData header. GetStringData subtracts
    /// the same 16, so the two offsets must change together.
    /// </summary>
    public static unsafe void* GetStringDataChars(ATL.CStringData* p)
    {
        return (void*)(checked((nint)unchecked((ulong)p + 16)));
    }

    /// <summary>
    /// The lock state lives in the int at offset 12 of the string header. Any negative value counts
    /// as locked, so -1 gives true, while 0 and 1 give false.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    public static unsafe bool IsStringDataLocked(ATL.CStringData* p)
    {
        return *(int*)(checked((nint)unchecked((ulong)p + 12))) < 0;
    }

    /// <summary>
    /// Chooses between two function pointers based on the platform. Bit 0 of IsWin9xGuard marks
    /// that IsWin9x already holds the answer, so later calls reuse it instead of asking GetVersion
    /// again.
    /// </summary>
    public static unsafe void SetPlatformThunk(void** ppThunk, void* pfnWin9x, void* pfnNT)
    {
        if ((IsWin9xGuard & 1u) == 0) {
            // The guard bit is set before GetVersion runs, so the bit marks the check as done even
            // while IsWin9x is still being written.
            IsWin9xGuard |= 1u;
            // GetVersion sets the high bit on the Win9x family and clears it on NT, so IsWin9x is
            // true for Win9x.
            IsWin9x = ((GetVersion() & 2147483648u) != 0);
        }
        void* p;
        // Neither pointer is called here. The cached platform flag only decides which of the two
        // targets is stored into ppThunk.
        if (IsWin9x)
            p = pfnWin9x;
        else
            p = pfnNT;
        // Because the exchange is atomic, another thread reading ppThunk sees either the old
        // pointer or the new one in full. The previous pointer that the exchange returns is
        // discarded.
        InterlockedExchangePointer(ppThunk, p);
    }

    /// <summary>
    /// Clears only the int at offset 0 and leaves the rest of the manager as it was, then returns
    /// p.
    /// </summary>
    [SpecialName]
    public static unsafe ATL._ATL_SAFE_ALLOCA_IMPL.CAtlSafeAllocBufferManager* InitSafeAllocBufferManager(ATL._ATL_SAFE_ALLOCA_IMPL.CAtlSafeAllocBufferManager* p)
    {
        *(int*)p = 0;
        return p;
    }

    /// <summary>
    /// Sets the data pointer to zero. Until an allocation happens, GetTempBufferPointer returns
    /// null, and DestroyTempBuffer passes that null through FreeTempBufferHeap to free, which
    /// ignores it.
    /// </summary>
    [SpecialName]
    public static unsafe ATL.CTempBuffer* InitTempBuffer(ATL.CTempBuffer* p)
    {
        *(int*)p = 0;
        return p;
    }

    /// <summary>
    /// Frees only when the stored pointer differs from the address p+4. An address equal to p+4 is
    /// treated as storage inside the object and is left alone.
    /// </summary>
    public static unsafe void DestroyTempBuffer(ATL.CTempBuffer* p)
    {
        if (*(int*)p != (nint)unchecked((ulong)p + 4))
            FreeTempBufferHeap(p);
    }

    /// <summary>
    /// Returns the data pointer stored at offset 0. It is null after InitTempBuffer and before any
    /// allocation.
    /// </summary>
    public static unsafe sbyte* GetTempBufferPointer(ATL.CTempBuffer* p)
    {
        return (sbyte*)*(int*)p;
    }

    /// <summary>
    /// Delegates to AllocateTempBufferBytes with the element count and returns the pointer it gives
    /// back.
    /// </summary>
    public static unsafe sbyte* AllocateTempBuffer(ATL.CTempBuffer* p, uint nElements)
    {
        return AllocateTempBufferBytes(p, nElements);
    }

    /// <summary>
    /// The pointer at offset 0 is first aimed at the inline storage at p+4. ConvertWideToMultiByte
    /// then replaces it with a malloc block only when the result needs more than 128 bytes.
    /// DestroyWideToMultiByte relies on this address to decide whether to free.
    /// </summary>
    [SpecialName]
    public static unsafe ATL.CW2AEX* InitWideToMultiByte(ATL.CW2AEX* p, ushort* psz)
    {
        *(int*)p = (int)(checked((nint)unchecked((ulong)p + 4)));
        // The conversion runs during construction with the code page from GetConversionCodePage,
        // so the text is ready as soon as construction returns. A failure throws after the pointer
        // at offset 0 has already been set.
        ConvertWideToMultiByte(p, psz, GetConversionCodePage());
        return p;
    }

    public static unsafe void DestroyWideToMultiByte(ATL.CW2AEX* p)
    {
        // A pointer equal to p+4 is the inline buffer and must not be freed. Only a heap block
        // from ConvertWideToMultiByte is released.
        if (*(int*)p != (nint)unchecked((ulong)p + 4))
            free((void*)*(int*)p);
    }

    /// <summary>
    /// Returns the converted text, which is the inline buffer, a heap block, or null when the
    /// source string was null.
    /// </summary>
    public static unsafe sbyte* GetWideToMultiByteText(ATL.CW2AEX* p)
    {
        return (sbyte*)*(int*)p;
    }

    /// <summary>
    /// Copies by treating both CStringT pointers as CSimpleStringT and delegating to
    /// InitSimpleStringCopy. The new string therefore holds whatever header CloneStringData returns
    /// for the source.
    /// </summary>
    [SpecialName]
    public static unsafe ATL.CStringT* InitStringCopy(ATL.CStringT* p, ATL.CStringT* strSrc)
    {
        InitSimpleStringCopy((ATL.CSimpleStringT*)p, (ATL.CSimpleStringT*)strSrc);
        return p;
    }

    /// <summary>
    /// Passes the stored pointer to FreeBytes but does not clear it afterward, so this must run at
    /// most once for a given allocation.
    /// </summary>
    public static unsafe void FreeTempBufferHeap(ATL.CTempBuffer* p)
    {
        FreeBytes((void*)*(int*)p);
    }

    public static unsafe void ConvertWideToMultiByte(ATL.CW2AEX* p, ushort* psz, uint nCodePage)
    {
        // A null source produces a null text pointer and skips the conversion.
        // DestroyWideToMultiByte then passes that null to free, which does nothing.
        if (psz == null)
            *(int*)p = 0;
        else {
            int num2;
            // lstrlenW does not count the terminating null, so 1 is added. The terminator is then
            // converted too, which leaves the output null-terminated.
            num2 = lstrlenW(psz) + 1;
            int num;
            // Reserves two output bytes per wide character. For example, a 70-character string
            // gives 71 characters and 142 bytes, which is above 128 and goes to the heap. A
            // 63-character string gives 64 characters and exactly 128 bytes, so it stays in the
            // buffer set up by InitWideToMultiByte.
            num = num2 * 2;
            if (num > 128) {
                *(int*)p = (int)malloc((uint)num);
                // When malloc fails, the null result is already stored at offset 0 before the
                // throw, so a later DestroyWideToMultiByte frees nothing. The thrown code is the
                // same one ThrowOutOfMemory uses.
                if (*(int*)p == 0)
                    ThrowHResult(unchecked((int)2147942414u));
            }
            // WideCharToMultiByte returns 0 on failure, so the error is taken from GetLastError
            // through ThrowLastWin32Error. No default character or used-default flag is requested.
            if (WideCharToMultiByte(nCodePage, 0u, psz, num2, (sbyte*)*(int*)p, num, null, null) == 0)
                ThrowLastWin32Error();
        }
    }

    /// <summary>
    /// Copy construction: reads the source's header, passes it through CloneStringData, and attaches
    /// the returned header to p through AttachStringData.
    /// </summary>
    [SpecialName]
    public static unsafe ATL.CSimpleStringT* InitSimpleStringCopy(ATL.CSimpleStringT* p, ATL.CSimpleStringT* strSrc)
    {
        ATL.CStringData* pData2;
        ATL.CStringData* pData = GetStringData(strSrc);
        // The string must be attached to the header that CloneStringData returns, which can be a
        // different header from pData.
        pData2 = CloneStringData(pData);
        AttachStringData(p, pData2);
        return p;
    }

    /// <summary>
    /// Hands the header, not the character pointer, to ReleaseStringData.
    /// </summary>
    public static unsafe void DestroySimpleString(ATL.CSimpleStringT* p)
    {
        ReleaseStringData(GetStringData(p));
    }

    /// <summary>
    /// The node's payload begins 8 bytes after the node's own address, past the node's leading
    /// fields.
    /// </summary>
    public static unsafe void* GetSafeAllocNodeData(ATL._ATL_SAFE_ALLOCA_IMPL.CAtlSafeAllocBufferManager.CAtlSafeAllocBufferNode* p)
    {
        return (void*)(checked((nint)unchecked((ulong)p + 8)));
    }

    /// <summary>
    /// The pointer is stored only after the null check, so a failed allocation reaches ThrowHResult
    /// before anything is written to p.
    /// </summary>
    public static unsafe void AllocateTempBufferHeap(ATL.CTempBuffer* p, uint nBytes)
    {
        sbyte* p2;
        // A null result from AllocateBytes means malloc failed.
        p2 = (sbyte*)AllocateBytes(nBytes);
        // The failure code is the same one that ThrowOutOfMemory and ConvertWideToMultiByte use
        // for a failed allocation.
        if (p2 == null)
            ThrowHResult(unchecked((int)2147942414u));
        *(int*)p = (int)p2;
    }

    /// <summary>
    /// The object stores the character pointer, not the header. The header is found again only
    /// through GetStringData.
    /// </summary>
    public static unsafe void AttachStringData(ATL.CSimpleStringT* p, ATL.CStringData* pData)
    {
        *(int*)p = (int)GetStringDataChars(pData);
    }

    public static unsafe ATL.CStringData* GetStringData(ATL.CSimpleStringT* p)
    {
        // This is the inverse of GetStringDataChars. The stored pointer addresses the characters,
        // and the header sits 16 bytes before them.
        return (ATL.CStringData*)(*(int*)p - 16);
    }

    /// <summary>
    /// Copies nChars bytes with memcpy. The destination must hold at least that many bytes, and the
    /// two ranges must not overlap, because memcpy does not handle overlapping ranges.
    /// </summary>
    public static unsafe void CopyChars(sbyte* pchDest, sbyte* pchSrc, int nChars)
    {
        memcpy(pchDest, pchSrc, (uint)nChars);
    }

    /// <summary>
    /// Throws through ThrowHResult with the same code used when malloc fails in
    /// ConvertWideToMultiByte and AllocateTempBufferHeap.
    /// </summary>
    public static void ThrowOutOfMemory()
    {
        ThrowHResult(unchecked((int)2147942414u));
    }

    /// <summary>
    /// Maps the generic copy name onto _mbsnbcpy. That function copies at most _n bytes of a
    /// multibyte string into _s1 and returns _s1.
    /// </summary>
    public static unsafe sbyte* _tcsncpy(sbyte* _s1, sbyte* _s2, uint _n)
    {
        return (sbyte*)_mbsnbcpy((byte*)_s1, (byte*)_s2, _n);
    }

    /// <summary>
    /// Maps onto _mbsrchr. That function returns a pointer to the last occurrence of _c in _s1,
    /// treating each double-byte character as one unit, or null when _c does not occur.
    /// </summary>
    public static unsafe sbyte* _tcsrchr(sbyte* _s1, uint _c)
    {
        return (sbyte*)_mbsrchr((byte*)_s1, _c);
    }

    /// <summary>
    /// Ignores p entirely and only calls AfxTryCleanup.
    /// </summary>
    public static unsafe void DestroyExceptionLink(AFX_EXCEPTION_LINK* p)
    {
        AfxTryCleanup();
    }

    /// <summary>
    /// Sets only the type field at byte offset 20. Every other field of the item keeps whatever the
    /// memory held before, and p is returned.
    /// </summary>
    [SpecialName]
    public static unsafe AlreLor.Win.XMessageBoxClasses.CDialogItem* InitDialogItem(AlreLor.Win.XMessageBoxClasses.CDialogItem* p, int cType)
    {
        *(int*)(checked((nint)unchecked((ulong)p + 20))) = cType;
        return p;
    }

    // External methods

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int GetVersionExA(_OSVERSIONINFOA* p0);

    /// <summary>
    /// Like every declaration in this list, this is a native function bound by the runtime.
    /// PreserveSig returns its raw result without turning failures into exceptions, and
    /// SuppressUnmanagedCodeSecurity skips the permission stack walk on each call.
    /// InterlockedExchangePointer is built on this function.
    /// </summary>
    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int InterlockedExchange(int* p0, int p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern uint GetACP();

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int GetLocaleInfoA(uint p0, uint p1, sbyte* p2, int p3);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern uint GetThreadLocale();

    /// <summary>
    /// SetPlatformThunk calls this once and tests only the high bit of the result.
    /// </summary>
    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern uint GetVersion();

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int MultiByteToWideChar(uint p0, uint p1, sbyte* p2, int p3, ushort* p4, int p5);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe uint GetEnvironmentVariableA(sbyte* p0, sbyte* p1, uint p2);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int CompareStringA(uint p0, uint p1, sbyte* p2, int p3, sbyte* p4, int p5);

    /// <summary>
    /// Returns the length without the terminator, and ConvertWideToMultiByte adds one to it.
    /// </summary>
    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int lstrlenW(ushort* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern int _resetstkoflw();

    /// <summary>
    /// Returns zero on failure. ConvertWideToMultiByte then reads the reason through GetLastError.
    /// </summary>
    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int WideCharToMultiByte(uint p0, uint p1, ushort* p2, int p3, sbyte* p4, int p5, sbyte* p6, int* p7);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern  void AfxThrowOleException(int p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern  void AfxThrowMemoryException();

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe void AtlTraceVA(uint p0, sbyte* p1, int p2, uint p3, uint p4, sbyte* p5, sbyte* p6);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int GetStringTypeExA(uint p0, uint p1, sbyte* p2, int p3, ushort* p4);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int lstrcmpiA(sbyte* p0, sbyte* p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe ushort* wcscpy(ushort* p0, ushort* p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int lstrlenA(sbyte* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe sbyte* CharLowerA(sbyte* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe sbyte* CharUpperA(sbyte* p0);

    /// <summary>
    /// AllocateBytes and ConvertWideToMultiByte allocate through this, and blocks from it are
    /// released with free below.
    /// </summary>
    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* malloc(uint p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe void free(void* p0);

    /// <summary>
    /// ThrowLastWin32Error reads this and turns its value into an HRESULT.
    /// </summary>
    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern uint GetLastError();

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int InterlockedDecrement(int* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int InterlockedIncrement(int* p0);

    /// <summary>
    /// CopyChars wraps this with a byte count converted to uint.
    /// </summary>
    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* memcpy(void* p0, void* p1, uint p2);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int DeleteObject(void* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern int MessageBeep(uint p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int MessageBoxA(HWND__* p0, sbyte* p1, sbyte* p2, uint p3);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe sbyte* strcpy(sbyte* p0, sbyte* p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe HWND__* GetDesktopWindow();

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe HFONT__* CreateFontIndirectA(tagLOGFONTA* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int SystemParametersInfoA(uint p0, uint p1, void* p2, uint p3);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* memset(void* p0, int p1, uint p2);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int AfxAssertFailedLine(sbyte* p0, int p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int EndPaint(HWND__* p0, tagPAINTSTRUCT* p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int DrawIcon(HDC__* p0, int p1, int p2, HICON__* p3);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe HDC__* BeginPaint(HWND__* p0, tagPAINTSTRUCT* p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int WinHelpA(HWND__* p0, sbyte* p1, uint p2, uint p3);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe uint strlen(sbyte* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe HINSTANCE__* AfxGetInstanceHandle();

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe uint GetModuleFileNameA(HINSTANCE__* p0, sbyte* p1, uint p2);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int EndDialog(HWND__* p0, int p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int SetWindowLongA(HWND__* p0, int p1, int p2);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe HMENU__* GetSystemMenu(HWND__* p0, int p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int EnableMenuItem(HMENU__* p0, uint p1, uint p2);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe HWND__* SetFocus(HWND__* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int CheckDlgButton(HWND__* p0, int p1, uint p2);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int SendMessageA(HWND__* p0, uint p1, uint p2, int p3);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int IsWindow(HWND__* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe HWND__* GetDlgItem(HWND__* p0, int p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int DeleteDC(HDC__* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* SelectObject(HDC__* p0, void* p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe HDC__* CreateDCA(sbyte* p0, sbyte* p1, sbyte* p2, _devicemodeA* p3);

    /// <summary>
    /// _tcsrchr wraps this, casting between sbyte and byte pointers.
    /// </summary>
    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe byte* _mbsrchr(byte* p0, uint p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern int GetDialogBaseUnits();

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe HICON__* LoadIconA(HINSTANCE__* p0, sbyte* p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int je(CRect* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int jf(CRect* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int DrawTextA(HDC__* p0, sbyte* p1, int p2, tagRECT* p3, uint p4);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe void jg(CRect* p0, int p1, int p2, int p3, int p4);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SpecialName,
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe CRect* InitRect(CRect* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern int GetSystemMetrics(int p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe void  delete(void* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe void ji(void* p0);

    /// <summary>
    /// The @ prefix lets the keyword new serve as the method name.
    /// </summary>
    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* @new(uint p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe void __CxxUnregisterExceptionObject(void* p0, int p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int IsKindOf(CObject* p0, CRuntimeClass* p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int __CxxRegisterExceptionObject(void* p0, void* p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int LocalUnlock(void* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* jk(uint p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* LocalFree(void* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* LocalLock(void* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* LocalAlloc(uint p0, uint p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SpecialName,
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe AFX_EXCEPTION_LINK* InitExceptionLink(AFX_EXCEPTION_LINK* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern int __CxxQueryExceptionSize();

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int __CxxDetectRethrow(void* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int __CxxExceptionFilter(void* p0, void* p1, int p2, void* p3);

    /// <summary>
    /// _tcsncpy wraps this, casting between sbyte and byte pointers.
    /// </summary>
    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe byte* _mbsnbcpy(byte* p0, byte* p1, uint p2);

    /// <summary>
    /// DestroyExceptionLink calls this and passes nothing from the link it receives.
    /// </summary>
    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern  void AfxTryCleanup();

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe int jm(void* p0, uint p1, void* p2);
}
