/*
 * Declares managed views of a COM common-controls type library. It covers collection classes for
 * tree nodes, status-bar panels and tabs, control classes for a progress bar, slider, status bar,
 * tab strip and toolbar, and the enumerations their members take. Every method is extern and
 * carries a DispId, so the runtime's COM interop forwards each call to the underlying object, and
 * all results, failures and side effects come from that object. The three collection classes share
 * one shape: Add, Clear, an Item getter and setter on one DispId, Remove, and a GetEnumerator that
 * lets foreach walk the items. Enum values cross the boundary as plain integers, so their numbers
 * must stay as declared.
 */
namespace ComctlLib {
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    #pragma warning disable 1591
    
    /// <summary>
    /// ComImport plus the Guid means new NodesClass() asks COM to create the object registered
    /// under that CLSID instead of running managed code; TypeLibType 2 is
    /// TypeLibTypeFlags.FCanCreate.
    /// </summary>
    [TypeLibTypeAttribute(((short)(2)))]
    [GuidAttribute("0713E8C0-850A-101B-AFC0-4210102A8DA7")]
    [ClassInterfaceAttribute(((short)(0)))]
    [ComImportAttribute()]
    public class NodesClass : INodes, Nodes, System.Collections.IEnumerable {
        
        /// <summary>
        /// All six parameters are VARIANTs marked Optional, so a C# caller may leave any of them
        /// out and COM receives a missing-parameter marker for it. The returned Node is an
        /// interface pointer to the object the control created, not a managed copy.
        /// </summary>
        [DispIdAttribute(((int)(2)))]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        public virtual extern Node Add([In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Relative, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Relationship, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Key, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Text, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Image, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object SelectedImage);
        
        [DispIdAttribute(((int)(3)))]
        public virtual extern void Clear();
        
        /// <summary>
        /// get_Item and set_Item share DispId 4 because they are the read and write halves of one
        /// COM Item property. Index is a VARIANT, so the control decides how to read whatever value
        /// is boxed into it.
        /// </summary>
        [DispIdAttribute(((int)(4)))]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        public virtual extern Node get_Item([In] [MarshalAs(UnmanagedType.Struct)] ref object Index);
        
        /// <summary>
        /// Writes through the same DispId 4 property as get_Item, putting ppNode at the position
        /// Index names.
        /// </summary>
        [DispIdAttribute(((int)(4)))]
        public virtual extern void set_Item([In] [MarshalAs(UnmanagedType.Struct)] ref object Index, [In] [MarshalAs(UnmanagedType.Interface)] Node ppNode);
        
        /// <summary>
        /// Index travels as a by-reference VARIANT exactly as in get_Item, so the same index values
        /// apply to both.
        /// </summary>
        [DispIdAttribute(((int)(5)))]
        public virtual extern void Remove([In] [MarshalAs(UnmanagedType.Struct)] ref object Index);
        
        /// <summary>
        /// DispId -4 is DISPID_NEWENUM, the standard enumeration member. The custom marshaler wraps
        /// the IEnumVARIANT the control returns in an IEnumerator, which is what makes foreach over
        /// this class work. The CustomMarshalers assembly named in the string has to load at run
        /// time.
        /// </summary>
        [DispIdAttribute(((int)(-4)))]
        [return: MarshalAsAttribute(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, Cu" +
            "stomMarshalers, Version=1.0.3300.0, Culture=neutral, PublicKeyToken=b03f5f7f11d5" +
            "0a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
    }
    
    /// <summary>
    /// The Guid ties the enum to its type-library entry; the control sees only the integer, never
    /// the member name.
    /// </summary>
    [GuidAttribute("D8898460-742F-11CF-8AEA-00AA00C00905")]
    public enum OLEDragConstants {
        
        ccOLEDragManual = 0,
        
        ccOLEDragAutomatic = 1,
    }
    
    [GuidAttribute("D8898461-742F-11CF-8AEA-00AA00C00905")]
    public enum OLEDropConstants {
        
        ccOLEDropNone = 0,
        
        ccOLEDropManual = 1,
    }
    
    /// <summary>
    /// The values occupy separate bits, so they can be told apart by masking.
    /// </summary>
    [GuidAttribute("D8898463-742F-11CF-8AEA-00AA00C00905")]
    public enum OLEDropEffectConstants {
        
        ccOLEDropEffectNone = 0,
        
        ccOLEDropEffectCopy = 1,
        
        ccOLEDropEffectMove = 2,
        
        /// <summary>
        /// -2147483648 is int.MinValue, bit pattern 0x80000000, clear of Copy (1) and Move (2); for
        /// example Scroll with Move is 0x80000002, and masking with 2 still finds Move.
        /// </summary>
        ccOLEDropEffectScroll = -2147483648,
    }
    
    [GuidAttribute("5E1ED938-3480-11CF-8AA8-00AA00C00905")]
    public enum OrientationConstants {
        
        sldHorizontal = 0,
        
        sldVertical = 1,
    }
    
    /// <summary>
    /// Plain sequential values 0 to 2, passed unchanged to the control.
    /// </summary>
    [GuidAttribute("5E1ED933-3480-11CF-8AA8-00AA00C00905")]
    public enum PanelAlignmentConstants {
        
        sbrLeft = 0,
        
        sbrCenter = 1,
        
        sbrRight = 2,
    }
    
    /// <summary>
    /// Sequential values 0 to 2; they are choices, not bit flags.
    /// </summary>
    [GuidAttribute("5E1ED934-3480-11CF-8AA8-00AA00C00905")]
    public enum PanelAutoSizeConstants {
        
        sbrNoAutoSize = 0,
        
        sbrSpring = 1,
        
        sbrContents = 2,
    }
    
    [GuidAttribute("5E1ED935-3480-11CF-8AA8-00AA00C00905")]
    public enum PanelBevelConstants {
        
        sbrNoBevel = 0,
        
        sbrInset = 1,
        
        sbrRaised = 2,
    }
    
    /// <summary>
    /// DefaultMemberAttribute names _ObjectDefault as the member used when the object is invoked
    /// without a member name, as late-bound callers may do.
    /// </summary>
    [TypeLibTypeAttribute(((short)(2)))]
    [GuidAttribute("0713E89F-850A-101B-AFC0-4210102A8DA7")]
    [ClassInterfaceAttribute(((short)(0)))]
    [DefaultMemberAttribute("_ObjectDefault")]
    [ComImportAttribute()]
    public class PanelClass : IPanel, Panel {
        
        /// <summary>
        /// Passes the picture through the property-put of DispId 9; ComAliasName records that the
        /// type-library type of the parameter is stdole.IPictureDisp.
        /// </summary>
        [DispIdAttribute(((int)(9)))]
        public virtual extern void let_Picture([In] [MarshalAs(UnmanagedType.Interface)] [ComAliasNameAttribute("stdole.IPictureDisp")] stdole.IPictureDisp ppPicture);
    }
    
    /// <summary>
    /// Sequential values 0 to 7, not bit flags, so exactly one style is chosen at a time.
    /// </summary>
    [GuidAttribute("5E1ED936-3480-11CF-8AA8-00AA00C00905")]
    public enum PanelStyleConstants {
        
        sbrText = 0,
        
        sbrCaps = 1,
        
        sbrNum = 2,
        
        sbrIns = 3,
        
        sbrScrl = 4,
        
        sbrTime = 5,
        
        sbrDate = 6,
        
        sbrKana = 7,
    }
    
    /// <summary>
    /// Same collection shape and DispIds as NodesClass; the only difference in the declarations is
    /// that GetEnumerator is marked hidden.
    /// </summary>
    [TypeLibTypeAttribute(((short)(2)))]
    [GuidAttribute("0713E89E-850A-101B-AFC0-4210102A8DA7")]
    [ClassInterfaceAttribute(((short)(0)))]
    [ComImportAttribute()]
    public class PanelsClass : IPanels, Panels, System.Collections.IEnumerable {
        
        /// <summary>
        /// Index comes first here, unlike Relative in NodesClass.Add, so callers passing arguments
        /// by position must follow this order.
        /// </summary>
        [DispIdAttribute(((int)(2)))]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        public virtual extern Panel Add([In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Index, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Key, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Text, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Style, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Picture);
        
        [DispIdAttribute(((int)(3)))]
        public virtual extern void Clear();
        
        [DispIdAttribute(((int)(4)))]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        public virtual extern Panel get_Item([In] [MarshalAs(UnmanagedType.Struct)] ref object Index);
        
        [DispIdAttribute(((int)(4)))]
        public virtual extern void set_Item([In] [MarshalAs(UnmanagedType.Struct)] ref object Index, [In] [MarshalAs(UnmanagedType.Interface)] Panel ppPanel);
        
        [DispIdAttribute(((int)(5)))]
        public virtual extern void Remove([In] [MarshalAs(UnmanagedType.Struct)] ref object Index);
        
        /// <summary>
        /// TypeLibFunc 64 is TypeLibFuncFlags.FHidden: the member is hidden from type-library
        /// browsers, but a call still reaches it.
        /// </summary>
        [DispIdAttribute(((int)(-4)))]
        [TypeLibFuncAttribute(((short)(64)))]
        [return: MarshalAsAttribute(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, Cu" +
            "stomMarshalers, Version=1.0.3300.0, Culture=neutral, PublicKeyToken=b03f5f7f11d5" +
            "0a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
    }
    
    /// <summary>
    /// TypeLibType 38 is FCanCreate (2) plus FLicensed (4) plus FControl (32): a creatable,
    /// licensed ActiveX control. The ComSourceInterfaces string lists event interfaces separated by
    /// null characters and closed by a double null; the runtime uses it to connect
    /// IProgressBarEvents_Event handlers to the control's connection point.
    /// </summary>
    [TypeLibTypeAttribute(((short)(38)))]
    [GuidAttribute("0713E8D2-850A-101B-AFC0-4210102A8DA7")]
    [ClassInterfaceAttribute(((short)(0)))]
    [DefaultMemberAttribute("ControlDefault")]
    [ComImportAttribute()]
    [ComSourceInterfacesAttribute("ComctlLib.IProgressBarEvents\0\0")]
    public class ProgressBarClass : IProgressBar, ProgressBar, IProgressBarEvents_Event {
        
        /// <summary>
        /// Assigns the mouse-pointer picture through the property-put of DispId 4.
        /// </summary>
        [DispIdAttribute(((int)(4)))]
        public virtual extern void let_MouseIcon([In] [MarshalAs(UnmanagedType.Interface)] [ComAliasNameAttribute("stdole.IPictureDisp")] stdole.IPictureDisp ppPictureDisp);
        
        /// <summary>
        /// DispId 1552 is used for OLEDrag on each of the five control classes here, so a
        /// late-bound OLEDrag call resolves the same way on each.
        /// </summary>
        [DispIdAttribute(((int)(1552)))]
        public virtual extern void OLEDrag();
        
        /// <summary>
        /// DispId -552 is DISPID_ABOUTBOX; FHidden keeps it out of browsers without blocking the
        /// call.
        /// </summary>
        [DispIdAttribute(((int)(-552)))]
        [TypeLibFuncAttribute(((short)(64)))]
        public virtual extern void AboutBox();
    }
    
    [GuidAttribute("5E1ED932-3480-11CF-8AA8-00AA00C00905")]
    public enum SbarStyleConstants {
        
        sbrNormal = 0,
        
        sbrSimple = 1,
    }
    
    /// <summary>
    /// Same flags as ProgressBarClass; the default member is _Value, so a nameless late-bound
    /// invoke acts on that member.
    /// </summary>
    [TypeLibTypeAttribute(((short)(38)))]
    [GuidAttribute("373FF7F0-EB8B-11CD-8820-08002B2F4F5A")]
    [ClassInterfaceAttribute(((short)(0)))]
    [DefaultMemberAttribute("_Value")]
    [ComImportAttribute()]
    [ComSourceInterfacesAttribute("ComctlLib.ISliderEvents\0\0")]
    public class SliderClass : ISlider, Slider, ISliderEvents_Event {
        
        [DispIdAttribute(((int)(12)))]
        public virtual extern void let_MouseIcon([In] [MarshalAs(UnmanagedType.Interface)] [ComAliasNameAttribute("stdole.IPictureDisp")] stdole.IPictureDisp ppMouseIcon);
        
        /// <summary>
        /// DispId -550 is DISPID_REFRESH. PreserveSig keeps the COM signature as declared, so the
        /// runtime does not turn a failing HRESULT into an exception; with a void return that
        /// outcome is not observed.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(-550)))]
        public virtual extern void Refresh();
        
        /// <summary>
        /// Also PreserveSig, so a failure here raises no exception.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(14)))]
        public virtual extern void ClearSel();
        
        /// <summary>
        /// DispId -551 is DISPID_DOCLICK; hidden from browsers, PreserveSig like Refresh.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(-551)))]
        [TypeLibFuncAttribute(((short)(64)))]
        public virtual extern void DoClick();
        
        /// <summary>
        /// Unlike its neighbours this has no PreserveSig, so a failing HRESULT surfaces as a
        /// COMException.
        /// </summary>
        [DispIdAttribute(((int)(1552)))]
        public virtual extern void OLEDrag();
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(-552)))]
        [TypeLibFuncAttribute(((short)(64)))]
        public virtual extern void AboutBox();
    }
    
    /// <summary>
    /// Same creatable, licensed-control flags as the other control classes, but no
    /// DefaultMemberAttribute, so no member is named as the default.
    /// </summary>
    [TypeLibTypeAttribute(((short)(38)))]
    [GuidAttribute("6B7E638F-850A-101B-AFC0-4210102A8DA7")]
    [ClassInterfaceAttribute(((short)(0)))]
    [ComImportAttribute()]
    [ComSourceInterfacesAttribute("ComctlLib.IStatusBarEvents\0\0")]
    public class StatusBarClass : IStatusBar, StatusBar, IStatusBarEvents_Event {
        
        [DispIdAttribute(((int)(5)))]
        public virtual extern void let_MouseIcon([In] [MarshalAs(UnmanagedType.Interface)] [ComAliasNameAttribute("stdole.IPictureDisp")] stdole.IPictureDisp ppMouseIcon);
        
        /// <summary>
        /// Refresh on DISPID_REFRESH without PreserveSig, so here failures throw, unlike
        /// SliderClass.Refresh.
        /// </summary>
        [DispIdAttribute(((int)(-550)))]
        public virtual extern void Refresh();
        
        [DispIdAttribute(((int)(1552)))]
        public virtual extern void OLEDrag();
        
        [DispIdAttribute(((int)(-552)))]
        [TypeLibFuncAttribute(((short)(64)))]
        public virtual extern void AboutBox();
    }
    
    /// <summary>
    /// Tab-strip control with its events listed the same way as the other controls.
    /// </summary>
    [TypeLibTypeAttribute(((short)(38)))]
    [GuidAttribute("9ED94440-E5E8-101B-B9B5-444553540000")]
    [ClassInterfaceAttribute(((short)(0)))]
    [ComImportAttribute()]
    [ComSourceInterfacesAttribute("ComctlLib.ITabStripEvents\0\0")]
    public class TabStripClass : ITabStrip, TabStrip, ITabStripEvents_Event {
        
        [DispIdAttribute(((int)(5)))]
        public virtual extern void let_MouseIcon([In] [MarshalAs(UnmanagedType.Interface)] [ComAliasNameAttribute("stdole.IPictureDisp")] stdole.IPictureDisp ppMouseIcon);
        
        /// <summary>
        /// The image list is marshaled as a plain IDispatch pointer, so the compiler accepts any
        /// object and only the control can reject an unsuitable one.
        /// </summary>
        [DispIdAttribute(((int)(13)))]
        public virtual extern void let_ImageList([In] [MarshalAs(UnmanagedType.IDispatch)] object ppImageList);
        
        /// <summary>
        /// SelectedItem is a by-reference VARIANT, so the control interprets the boxed value.
        /// </summary>
        [DispIdAttribute(((int)(15)))]
        public virtual extern void let_SelectedItem([In] [MarshalAs(UnmanagedType.Struct)] ref object ppSelectedItem);
        
        [DispIdAttribute(((int)(-550)))]
        public virtual extern void Refresh();
        
        [DispIdAttribute(((int)(1552)))]
        public virtual extern void OLEDrag();
        
        [DispIdAttribute(((int)(-552)))]
        [TypeLibFuncAttribute(((short)(64)))]
        public virtual extern void AboutBox();
    }
    
    [GuidAttribute("6D378F5C-30AD-11CE-8748-524153480004")]
    public enum TabStyleConstants {
        
        tabTabs = 0,
        
        tabButtons = 1,
    }
    
    /// <summary>
    /// Sequential values 0 to 2, one width rule at a time.
    /// </summary>
    [GuidAttribute("6D378F5B-30AD-11CE-8748-524153480004")]
    public enum TabWidthStyleConstants {
        
        tabJustified = 0,
        
        tabNonJustified = 1,
        
        tabFixed = 2,
    }
    
    /// <summary>
    /// DispIds differ from NodesClass and PanelsClass: Item is 2, Remove 3, Clear 4, Add 5.
    /// Late-bound calls go by these numbers, so each must match this class's own type-library
    /// entry.
    /// </summary>
    [TypeLibTypeAttribute(((short)(2)))]
    [GuidAttribute("0713E432-850A-101B-AFC0-4210102A8DA7")]
    [ClassInterfaceAttribute(((short)(0)))]
    [ComImportAttribute()]
    public class TabsClass : ITabs, Tabs, System.Collections.IEnumerable {
        /// <summary>
        /// Getter and setter share DispId 2 as the two halves of the Item property.
        /// </summary>
        [DispIdAttribute(((int)(2)))]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        public virtual extern Tab get_Item([In] [MarshalAs(UnmanagedType.Struct)] ref object pvIndex);
        
        [DispIdAttribute(((int)(2)))]
        public virtual extern void set_Item([In] [MarshalAs(UnmanagedType.Struct)] ref object pvIndex, [In] [MarshalAs(UnmanagedType.Interface)] Tab ppTab);
        
        [DispIdAttribute(((int)(3)))]
        public virtual extern void Remove([In] [MarshalAs(UnmanagedType.Struct)] ref object pvIndex);
        
        [DispIdAttribute(((int)(4)))]
        public virtual extern void Clear();
        
        /// <summary>
        /// Four optional VARIANTs; any left out reach the control as missing parameters.
        /// </summary>
        [DispIdAttribute(((int)(5)))]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        public virtual extern Tab Add([In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object pvIndex, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object pvKey, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object pvCaption, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object pvImage);
        
        /// <summary>
        /// Standard NEWENUM member, wrapped by the same custom marshaler so foreach works, and
        /// hidden from browsers.
        /// </summary>
        [DispIdAttribute(((int)(-4)))]
        [TypeLibFuncAttribute(((short)(64)))]
        [return: MarshalAsAttribute(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, Cu" +
            "stomMarshalers, Version=1.0.3300.0, Culture=neutral, PublicKeyToken=b03f5f7f11d5" +
            "0a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
    }
    
    /// <summary>
    /// Toolbar control; same creatable, licensed-control flags and event wiring as the other
    /// control classes.
    /// </summary>
    [TypeLibTypeAttribute(((short)(38)))]
    [GuidAttribute("612A8624-0FB3-11CE-8747-524153480004")]
    [ClassInterfaceAttribute(((short)(0)))]
    [ComImportAttribute()]
    [ComSourceInterfacesAttribute("ComctlLib.IToolbarEvents\0\0")]
    public class ToolbarClass : IToolbar, Toolbar, IToolbarEvents_Event {
        
        [DispIdAttribute(((int)(4)))]
        public virtual extern void let_MouseIcon([In] [MarshalAs(UnmanagedType.Interface)] [ComAliasNameAttribute("stdole.IPictureDisp")] stdole.IPictureDisp ppMouseIcon);
        
        /// <summary>
        /// ImageList travels as IDispatch, as on TabStripClass, with no compile-time type check.
        /// </summary>
        [DispIdAttribute(((int)(5)))]
        public virtual extern void let_ImageList([In] [MarshalAs(UnmanagedType.IDispatch)] object ppImageList);
        
        [DispIdAttribute(((int)(-550)))]
        public virtual extern void Refresh();
        
        /// <summary>
        /// Customize takes no arguments; what it does happens entirely inside the control.
        /// </summary>
        [DispIdAttribute(((int)(10)))]
        public virtual extern void Customize();
        
        /// <summary>
        /// Each string is marshaled as a BSTR; SaveToolbar and RestoreToolbar share this
        /// three-string signature on DispIds 11 and 12.
        /// </summary>
        [DispIdAttribute(((int)(11)))]
        public virtual extern void SaveToolbar([In] [MarshalAs(UnmanagedType.BStr)] string Key, [In] [MarshalAs(UnmanagedType.BStr)] string Subkey, [In] [MarshalAs(UnmanagedType.BStr)] string Value);
        
        [DispIdAttribute(((int)(12)))]
        public virtual extern void RestoreToolbar([In] [MarshalAs(UnmanagedType.BStr)] string Key, [In] [MarshalAs(UnmanagedType.BStr)] string Subkey, [In] [MarshalAs(UnmanagedType.BStr)] string Value);
        
        [DispIdAttribute(((int)(1552)))]
        public virtual extern void OLEDrag();
        
        [DispIdAttribute(((int)(-552)))]
        [TypeLibFuncAttribute(((short)(64)))]
        public virtual extern void AboutBox();
    }
    
    [GuidAttribute("005F1C41-5270-11CF-8ACF-00AA00C00905")]
    public enum TreeLineStyleConstants {
        
        tvwTreeLines = 0,
        
        tvwRootLines = 1,
    }
    
    /// <summary>
    /// Sequential 0 to 4, so only one relationship is chosen at a time, unlike the bit-shaped
    /// TreeStyleConstants.
    /// </summary>
    [GuidAttribute("005F1C43-5270-11CF-8ACF-00AA00C00905")]
    public enum TreeRelationshipConstants {
        
        tvwFirst = 0,
        
        tvwLast = 1,
        
        tvwNext = 2,
        
        tvwPrevious = 3,
        
        tvwChild = 4,
    }
    
    /// <summary>
    /// The values follow the names bit by bit: 1 adds pictures, 2 plus/minus, 4 tree lines, so
    /// tvwTreelinesPlusMinusPictureText is 4+2+1 = 7 and tvwPlusPictureText is 2+1 = 3.
    /// </summary>
    [GuidAttribute("005F1C42-5270-11CF-8ACF-00AA00C00905")]
    public enum TreeStyleConstants {
        
        tvwTextOnly = 0,
        
        tvwPictureText = 1,
        
        tvwPlusMinusText = 2,
        
        tvwPlusPictureText = 3,
        
        tvwTreelinesText = 4,
        
        tvwTreelinesPictureText = 5,
        
        tvwTreelinesPlusMinusText = 6,
        
        tvwTreelinesPlusMinusPictureText = 7,
    }
    
    /// <summary>
    /// Sequential 0 to 3, with sldNoTicks as its own value rather than an absent flag.
    /// </summary>
    [GuidAttribute("5E1ED939-3480-11CF-8AA8-00AA00C00905")]
    public enum TickStyleConstants {
        
        sldBottomRight = 0,
        
        sldTopLeft = 1,
        
        sldBoth = 2,
        
        sldNoTicks = 3,
    }
}
