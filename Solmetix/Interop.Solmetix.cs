/*
 * Declares the managed view of a COM component that produces, stores and matches fingerprint
 * templates, the event interface it calls back on, and one delegate per event. Calls on
 * ISolmetixMain go straight to the component through the runtime callable wrapper, with strings
 * passed as BSTR and template objects as VARIANT. Templates move as strings between the capture,
 * file, card, buffer and matching calls. Results and progress come back through
 * IAFXOnlineMainEvents. No member has a managed body; the runtime supplies every implementation,
 * so member order, DispIds and marshaling attributes make up the whole contract.
 */
namespace Solmetix
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.CustomMarshalers;
    using System.Security;
    using System.Security.Permissions;
    
    
    /// <summary>
    /// Dual interface: the runtime can reach each method by vtable slot, which follows declaration
    /// order, or by DispId through IDispatch. Inserting, removing or reordering members shifts the
    /// later vtable slots and breaks early-bound calls even if every DispId stays the same. No
    /// method has PreserveSig, so a failing HRESULT from the component is thrown as an exception
    /// rather than returned.
    /// </summary>
    [ComImport()]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [Guid("0CF5416E-6EE3-427E-AE08-C86A91570417")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ISolmetixMain
    {
        /// <summary>
        /// The three Font accessors share the stock font DispId -512 and differ only in invoke
        /// kind. get_Font reads the property, let_Font is the by-value put and set_Font the
        /// by-reference put, matching the get, let and set accessors of a COM property.
        /// </summary>
        [DispId(-512)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: ComAliasName("stdole.IFontDisp")]
        [return: MarshalAs(UnmanagedType.Interface)]
        stdole.IFontDisp get_Font();
        
        [DispId(-512)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void let_Font([In()] [MarshalAs(UnmanagedType.Interface)] [ComAliasName("stdole.IFontDisp")] stdole.IFontDisp Value);
        
        /// <summary>
        /// Unlike let_Font, the font reference is passed by ref, which is how the by-reference put
        /// is expressed here; both puts keep DispId -512.
        /// </summary>
        [DispId(-512)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_Font([In()] [MarshalAs(UnmanagedType.Interface)] [ComAliasName("stdole.IFontDisp")] ref stdole.IFontDisp Value);
        
        /// <summary>
        /// bool results on this interface are marshaled as VARIANT_BOOL, the COM interop default
        /// for interface methods, so the component's true and false come across without any extra
        /// conversion.
        /// </summary>
        [DispId(18)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Register();
        
        [DispId(16)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Verify();
        
        [DispId(20)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GetVerTemplate();
        
        /// <summary>
        /// The returned BSTR is copied into a managed string by the marshaler, and AFingerOrder
        /// goes to the component unchanged as a 32-bit int.
        /// </summary>
        [DispId(27)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetRegFingerTemplate([In()] int AFingerOrder);
        
        /// <summary>
        /// The return is a VARIANT, so the managed object's runtime type follows the VARIANT's
        /// contents; a SAFEARRAY of bytes, for example, arrives as a byte array. Callers must check
        /// the type before casting, and the same holds for DecodeTemplate.
        /// </summary>
        [DispId(28)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object CompressTemplate([In()] [MarshalAs(UnmanagedType.BStr)] string ATemplate);
        
        [DispId(29)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetVerFingerTemplate([In()] int AFingerOrder);
        
        /// <summary>
        /// InitSensor returns a raw int rather than a bool, so the caller must read the code
        /// itself. A failing HRESULT still throws before any code is returned.
        /// </summary>
        [DispId(212)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int InitSensor();
        
        [DispId(215)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool SetLanguageFile([In()] [MarshalAs(UnmanagedType.BStr)] string FileName);
        
        /// <summary>
        /// ARegTemplate fills the first slot and AVerTemplate the second; swapping the arguments
        /// changes which slot each string fills.
        /// </summary>
        [DispId(22)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool MatchFinger([In()] [MarshalAs(UnmanagedType.BStr)] string ARegTemplate, [In()] [MarshalAs(UnmanagedType.BStr)] string AVerTemplate);
        
        [DispId(34)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object DecodeTemplate([In()] [MarshalAs(UnmanagedType.BStr)] string ATemplate);
        
        /// <summary>
        /// EncodeTemplate takes the VARIANT direction in reverse: the managed object is packed into
        /// a VARIANT by its type before the call, and a BSTR comes back.
        /// </summary>
        [DispId(35)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string EncodeTemplate([In()] [MarshalAs(UnmanagedType.Struct)] object ATemplate);
        
        [DispId(217)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool SaveFingerTemplateAsJPG([In()] [MarshalAs(UnmanagedType.BStr)] string FileName);
        
        [DispId(218)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool AddImageFile([In()] [MarshalAs(UnmanagedType.BStr)] string AFileName, [In()] int dpi);
        
        [DispId(219)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool SaveFingerTemplateAsBMP([In()] [MarshalAs(UnmanagedType.BStr)] string FileName);
        
        [DispId(220)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetTemplateString();
        
        /// <summary>
        /// Both arguments go over as BSTRs, so a null managed string arrives at the component as a
        /// null BSTR rather than an empty one. Decrypt has the same shape.
        /// </summary>
        [DispId(222)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string Encrypt([In()] [MarshalAs(UnmanagedType.BStr)] string ATemplate, [In()] [MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(223)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string Decrypt([In()] [MarshalAs(UnmanagedType.BStr)] string ATemplate, [In()] [MarshalAs(UnmanagedType.BStr)] string Key);
        
        /// <summary>
        /// GetRegTemplateFromFile and GetVerTemplateFromFile, like AddImageFile, take the dpi as a
        /// separate int next to the path; the component gets no resolution from the path itself.
        /// </summary>
        [DispId(225)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetRegTemplateFromFile([In()] [MarshalAs(UnmanagedType.BStr)] string AFileName, [In()] int dpi);
        
        [DispId(226)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetVerTemplateFromFile([In()] [MarshalAs(UnmanagedType.BStr)] string AFileName, [In()] int dpi);
        
        /// <summary>
        /// The result is an int code. The bExtUserIDFmt flag here also appears on EmptyMFCard and
        /// ReadTemplateFromCard.
        /// </summary>
        [DispId(227)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int WriteTemplateToCard([In()] [MarshalAs(UnmanagedType.BStr)] string ARegTemplate, [In()] int iUserID, [In()] bool bChangePwd, [In()] bool bExtUserIDFmt);
        
        [DispId(228)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int PlayGreenLight([In()] bool bValue);
        
        [DispId(229)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int PlayRedLight([In()] bool bValue);
        
        /// <summary>
        /// The six key parts are separate int arguments rather than an array, so each part is
        /// positional; SetNew6FPCardKey has the same shape.
        /// </summary>
        [DispId(231)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Set6FPCardKey([In()] int AKey1, [In()] int AKey2, [In()] int AKey3, [In()] int AKey4, [In()] int AKey5, [In()] int AKey6);
        
        [DispId(232)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool SetNew6FPCardKey([In()] int ANKey1, [In()] int ANKey2, [In()] int ANKey3, [In()] int ANKey4, [In()] int ANKey5, [In()] int ANKey6);
        
        [DispId(230)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int EmptyMFCard([In()] bool bExtUserIDFmt);
        
        /// <summary>
        /// FpHandle is a plain int on every buffer call, so the interop layer passes whatever value
        /// the caller supplies straight to the component.
        /// </summary>
        [DispId(240)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int AddRegTemplateToBuffer([In()] int FpHandle, [In()] int FPID, [In()] [MarshalAs(UnmanagedType.BStr)] string Template);
        
        [DispId(241)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int RemoveRegTemplateFromBuffer([In()] int FpHandle, [In()] int FPID);
        
        [DispId(242)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int IdentificationTemplateFromBuffer([In()] int FpHandle, [In()] [MarshalAs(UnmanagedType.BStr)] string Template);
        
        /// <summary>
        /// CreateBuffer takes no input and returns an int. Because the handle is only an int, the
        /// runtime does not track or release it the way it does a COM object reference.
        /// </summary>
        [DispId(243)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int CreateBuffer();
        
        [DispId(244)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void FreeBuffer([In()] int FpHandle);
        
        /// <summary>
        /// The ARegTemplate and iUserID parameters are ref and marked In and Out. The caller's
        /// values are sent in, and the component's values are copied back into the same variables
        /// after the call. The int return is separate from those two outputs.
        /// </summary>
        [DispId(233)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int ReadTemplateFromCard([In()] [Out()] [MarshalAs(UnmanagedType.BStr)] ref string ARegTemplate, [In()] [Out()] ref int iUserID, [In()] bool bExtUserIDFmt);
        
        [DispId(234)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int SetFPEngineVersion([In()] int FPVersion);
        
        [DispId(235)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int PlayBeep([In()] bool bValue);
        
        [DispId(236)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void EndSolmetix();
        
        [DispId(237)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void BeginEnroll();
        
        [DispId(238)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void CancelEnroll();
        
        /// <summary>
        /// HDC is declared with the OLE_HANDLE alias and carried as a 32-bit int. X, Y, Width and
        /// Height are passed as separate ints alongside it.
        /// </summary>
        [DispId(247)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void PrintImageAt([In()] [ComAliasName("stdole.OLE_HANDLE")] int HDC, [In()] int X, [In()] int Y, [In()] int Width, [In()] int Height);
    }

    /// <summary>
    /// Pure dispinterface: the component raises these events through IDispatch::Invoke with the
    /// DispIds below, so a sink is matched by DispId, not by method order or name. DispIds are
    /// scoped to one interface, so OnCapture's 212 does not clash with InitSensor's 212 on
    /// ISolmetixMain.
    /// </summary>
    [ComImport()]
    [GuidAttribute("B6A801EE-8E42-4596-9CF6-3EF26838FCC2")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IAFXOnlineMainEvents
    {
        /// <summary>
        /// The first eight events carry PreserveSig and the six from OnEnroll onward do not. The
        /// flag only changes how an HRESULT is surfaced, not the DispId each event is invoked by.
        /// </summary>
        [DispId(201)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnActivate();
        
        [DispId(202)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnClick();
        
        [DispId(203)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnCreate();
        
        [DispId(204)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnDblClick();
        
        [DispId(205)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnDestroy();
        
        [DispId(206)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnDeactivate();
        
        /// <summary>
        /// Key is passed by reference, so a handler may change it and the new value is copied back
        /// to the component when the handler returns.
        /// </summary>
        [DispId(207)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnKeyPress([In()] [Out()] ref short Key);
        
        [DispId(208)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnPaint();
        
        /// <summary>
        /// RegTemplate arrives as a VARIANT turned into an object, so its managed type depends on
        /// what the component put in it; OnCapture's ATemplate works the same way.
        /// </summary>
        [DispId(209)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnEnroll([In()] bool ActionResult, [In()] [MarshalAs(UnmanagedType.Struct)] object RegTemplate);
        
        [DispId(210)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnFeatureInfo([In()] int AQuality);
        
        /// <summary>
        /// AImageValid is in/out: whatever the handler assigns is handed back to the component
        /// after the handler returns.
        /// </summary>
        [DispId(211)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnImageReceived([In()] [Out()] ref bool AImageValid);
        
        [DispId(212)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnCapture([In()] bool ActionResult, [In()] [MarshalAs(UnmanagedType.Struct)] object ATemplate);
        
        [DispId(213)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnFingerTouching();
        
        [DispId(214)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnFingerLeaving();
    }

    /// <summary>
    /// Each delegate mirrors the parameters and marshaling attributes of the event method with the
    /// same suffix, and ComVisible(false) keeps it out of COM type exports. When an event signature
    /// changes, its delegate must change with it.
    /// </summary>
    [ComVisible(false)]
    public delegate void IAFXOnlineMainEvents_OnActivateEventHandler();

    [ComVisible(false)]
    public delegate void IAFXOnlineMainEvents_OnClickEventHandler();

    [ComVisible(false)]
    public delegate void IAFXOnlineMainEvents_OnCreateEventHandler();

    [ComVisible(false)]
    public delegate void IAFXOnlineMainEvents_OnDblClickEventHandler();

    [ComVisible(false)]
    public delegate void IAFXOnlineMainEvents_OnDestroyEventHandler();

    [ComVisible(false)]
    public delegate void IAFXOnlineMainEvents_OnDeactivateEventHandler();

    /// <summary>
    /// Like OnKeyPress itself, this delegate keeps Key as ref short, so a handler's change to the
    /// key can flow back.
    /// </summary>
    [ComVisible(false)]
    public delegate void IAFXOnlineMainEvents_OnKeyPressEventHandler([In()] [Out()] ref short Key);

    [ComVisible(false)]
    public delegate void IAFXOnlineMainEvents_OnPaintEventHandler();

    [ComVisible(false)]
    public delegate void IAFXOnlineMainEvents_OnEnrollEventHandler([In()] bool ActionResult, [In()] [MarshalAs(UnmanagedType.Struct)] object RegTemplate);

    [ComVisible(false)]
    public delegate void IAFXOnlineMainEvents_OnFeatureInfoEventHandler([In()] int AQuality);

    /// <summary>
    /// The ref bool keeps the in/out meaning of OnImageReceived for any handler bound through this
    /// delegate.
    /// </summary>
    [ComVisible(false)]
    public delegate void IAFXOnlineMainEvents_OnImageReceivedEventHandler([In()] [Out()] ref bool AImageValid);

    [ComVisible(false)]
    public delegate void IAFXOnlineMainEvents_OnCaptureEventHandler([In()] bool ActionResult, [In()] [MarshalAs(UnmanagedType.Struct)] object ATemplate);

    [ComVisible(false)]
    public delegate void IAFXOnlineMainEvents_OnFingerTouchingEventHandler();

    [ComVisible(false)]
    public delegate void IAFXOnlineMainEvents_OnFingerLeavingEventHandler();
}
