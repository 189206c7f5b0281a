/*
 * Declares the interface layer for a set of common-control wrappers. Every control and collection
 * has an I-prefixed interface whose methods carry DispIds, paired with a same-named interface that
 * derives from it. Node and Tab, and each *Events_Event interface, are empty marker types. The
 * collections share one shape: Add with optional VARIANT arguments, Clear, Remove, an Item getter
 * and setter keyed by a VARIANT index, and an enumerator. The controls expose let_ property
 * setters for icons, pictures, image lists, selection and font, along with OLEDrag, AboutBox and,
 * on most of them, Refresh.
 */
namespace ComctlLib {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    #pragma warning disable 1591
    
    // The interfaces that the coclass wrappers implement. Each holds exactly the members its class
    // declares, with the same DispIds and marshalling. The type library's interface GUIDs are not
    // known here, so no interface carries ComImport or a Guid. Each coclass interface (Nodes,
    // Panel, ...) inherits its default interface and adds nothing, so the class's one set of
    // members satisfies both.
    
    public interface INodes {
        
        /// <summary>
        /// Each argument is an optional VARIANT passed by reference (MarshalAs Struct), so it can
        /// hold any automation type or be left out. The created Node comes back as an interface
        /// pointer.
        /// </summary>
        [DispIdAttribute(((int)(2)))]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        Node Add([In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Relative, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Relationship, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Key, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Text, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Image, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object SelectedImage);
        
        [DispIdAttribute(((int)(3)))]
        void Clear();
        
        /// <summary>
        /// This getter shares DispId 4 with set_Item below, which makes the two the read and write
        /// halves of one Item property. The Index VARIANT selects the entry.
        /// </summary>
        [DispIdAttribute(((int)(4)))]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        Node get_Item([In] [MarshalAs(UnmanagedType.Struct)] ref object Index);
        
        [DispIdAttribute(((int)(4)))]
        void set_Item([In] [MarshalAs(UnmanagedType.Struct)] ref object Index, [In] [MarshalAs(UnmanagedType.Interface)] Node ppNode);
        
        [DispIdAttribute(((int)(5)))]
        void Remove([In] [MarshalAs(UnmanagedType.Struct)] ref object Index);
        
        /// <summary>
        /// DispId -4 is DISPID_NEWENUM, the id COM clients look up when enumerating a collection.
        /// The custom marshaler converts between the .NET IEnumerator and the COM IEnumVARIANT.
        /// </summary>
        [DispIdAttribute(((int)(-4)))]
        [return: MarshalAsAttribute(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, Cu" +
            "stomMarshalers, Version=1.0.3300.0, Culture=neutral, PublicKeyToken=b03f5f7f11d5" +
            "0a3a")]
        System.Collections.IEnumerator GetEnumerator();
    }
    
    public interface Nodes : INodes {
    }
    
    /// <summary>
    /// Node declares no members, so the Node values returned by INodes and ITreeView.HitTest offer
    /// no calls through this type alone.
    /// </summary>
    public interface Node {
    }
    
    public interface IPanel {
        
        /// <summary>
        /// The picture crosses as an IPictureDisp interface pointer. ComAliasName records the
        /// type-library alias stdole.IPictureDisp for that parameter.
        /// </summary>
        [DispIdAttribute(((int)(9)))]
        void let_Picture([In] [MarshalAs(UnmanagedType.Interface)] [ComAliasNameAttribute("stdole.IPictureDisp")] stdole.IPictureDisp ppPicture);
    }
    
    public interface Panel : IPanel {
    }
    
    public interface IPanels {
        
        /// <summary>
        /// The arguments mirror INodes.Add: each is an optional VARIANT, and the new Panel is
        /// returned as an interface pointer.
        /// </summary>
        [DispIdAttribute(((int)(2)))]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        Panel Add([In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Index, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Key, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Text, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Style, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object Picture);
        
        [DispIdAttribute(((int)(3)))]
        void Clear();
        
        [DispIdAttribute(((int)(4)))]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        Panel get_Item([In] [MarshalAs(UnmanagedType.Struct)] ref object Index);
        
        /// <summary>
        /// This setter shares DispId 4 with get_Item, forming the Item property. The replacement
        /// Panel is passed as an interface pointer.
        /// </summary>
        [DispIdAttribute(((int)(4)))]
        void set_Item([In] [MarshalAs(UnmanagedType.Struct)] ref object Index, [In] [MarshalAs(UnmanagedType.Interface)] Panel ppPanel);
        
        [DispIdAttribute(((int)(5)))]
        void Remove([In] [MarshalAs(UnmanagedType.Struct)] ref object Index);
        
        /// <summary>
        /// TypeLibFunc flag 64 is FHidden, which hides the enumerator from object browsers while
        /// leaving it callable under DISPID_NEWENUM.
        /// </summary>
        [DispIdAttribute(((int)(-4)))]
        [TypeLibFuncAttribute(((short)(64)))]
        [return: MarshalAsAttribute(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, Cu" +
            "stomMarshalers, Version=1.0.3300.0, Culture=neutral, PublicKeyToken=b03f5f7f11d5" +
            "0a3a")]
        System.Collections.IEnumerator GetEnumerator();
    }
    
    public interface Panels : IPanels {
    }
    
    public interface IProgressBar {
        
        /// <summary>
        /// The mouse icon crosses as an IPictureDisp pointer, the same form used by the other
        /// controls' let_MouseIcon.
        /// </summary>
        [DispIdAttribute(((int)(4)))]
        void let_MouseIcon([In] [MarshalAs(UnmanagedType.Interface)] [ComAliasNameAttribute("stdole.IPictureDisp")] stdole.IPictureDisp ppPictureDisp);
        
        /// <summary>
        /// DispId 1552 is used for OLEDrag on every control interface in this namespace, so calls
        /// by that id reach the same-named method on each.
        /// </summary>
        [DispIdAttribute(((int)(1552)))]
        void OLEDrag();
        
        /// <summary>
        /// -552 is DISPID_ABOUTBOX. Flag 64 (FHidden) hides it from browsers.
        /// </summary>
        [DispIdAttribute(((int)(-552)))]
        [TypeLibFuncAttribute(((short)(64)))]
        void AboutBox();
    }
    
    public interface ProgressBar : IProgressBar {
    }
    
    /// <summary>
    /// No event members are declared, so this type only stands for the control's event interface.
    /// </summary>
    public interface IProgressBarEvents_Event {
    }
    
    public interface ISlider {
        
        /// <summary>
        /// Here MouseIcon has DispId 12, but 4 on IProgressBar and 5 on IStatusBar. DispIds belong
        /// to their own interface, so a member copied elsewhere needs the id of its new interface.
        /// </summary>
        [DispIdAttribute(((int)(12)))]
        void let_MouseIcon([In] [MarshalAs(UnmanagedType.Interface)] [ComAliasNameAttribute("stdole.IPictureDisp")] stdole.IPictureDisp ppMouseIcon);
        
        /// <summary>
        /// -550 is DISPID_REFRESH, the standard id for redrawing a control.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(-550)))]
        void Refresh();
        
        /// <summary>
        /// ClearSel uses DispId 14, which is specific to the slider interface.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(14)))]
        void ClearSel();
        
        /// <summary>
        /// -551 is DISPID_DOCLICK, hidden from browsers by flag 64.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(-551)))]
        [TypeLibFuncAttribute(((short)(64)))]
        void DoClick();
        
        [DispIdAttribute(((int)(1552)))]
        void OLEDrag();
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(-552)))]
        [TypeLibFuncAttribute(((short)(64)))]
        void AboutBox();
    }
    
    public interface Slider : ISlider {
    }
    
    public interface ISliderEvents_Event {
    }
    
    public interface IStatusBar {
        
        /// <summary>
        /// The StatusBar interface declares only these four members. Panel content is reached
        /// through IPanel.
        /// </summary>
        [DispIdAttribute(((int)(5)))]
        void let_MouseIcon([In] [MarshalAs(UnmanagedType.Interface)] [ComAliasNameAttribute("stdole.IPictureDisp")] stdole.IPictureDisp ppMouseIcon);
        
        [DispIdAttribute(((int)(-550)))]
        void Refresh();
        
        [DispIdAttribute(((int)(1552)))]
        void OLEDrag();
        
        [DispIdAttribute(((int)(-552)))]
        [TypeLibFuncAttribute(((short)(64)))]
        void AboutBox();
    }
    
    public interface StatusBar : IStatusBar {
    }
    
    public interface IStatusBarEvents_Event {
    }
    
    public interface ITabStrip {
        
        [DispIdAttribute(((int)(5)))]
        void let_MouseIcon([In] [MarshalAs(UnmanagedType.Interface)] [ComAliasNameAttribute("stdole.IPictureDisp")] stdole.IPictureDisp ppMouseIcon);
        
        /// <summary>
        /// MarshalAs IDispatch sends the image list as an IDispatch pointer, so any automation
        /// object satisfies the signature.
        /// </summary>
        [DispIdAttribute(((int)(13)))]
        void let_ImageList([In] [MarshalAs(UnmanagedType.IDispatch)] object ppImageList);
        
        /// <summary>
        /// The selection is passed as a VARIANT by reference, so it can hold any automation type.
        /// </summary>
        [DispIdAttribute(((int)(15)))]
        void let_SelectedItem([In] [MarshalAs(UnmanagedType.Struct)] ref object ppSelectedItem);
        
        [DispIdAttribute(((int)(-550)))]
        void Refresh();
        
        [DispIdAttribute(((int)(1552)))]
        void OLEDrag();
        
        [DispIdAttribute(((int)(-552)))]
        [TypeLibFuncAttribute(((short)(64)))]
        void AboutBox();
    }
    
    public interface TabStrip : ITabStrip {
    }
    
    public interface ITabStripEvents_Event {
    }
    
    public interface ITabs {
        
        /// <summary>
        /// The Tabs interface numbers its members differently from Nodes and Panels. Item is 2 and
        /// Add is 5 here, while those collections use 4 and 2, so ids cannot be reused across these
        /// collections.
        /// </summary>
        [DispIdAttribute(((int)(2)))]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        Tab get_Item([In] [MarshalAs(UnmanagedType.Struct)] ref object pvIndex);
        
        [DispIdAttribute(((int)(2)))]
        void set_Item([In] [MarshalAs(UnmanagedType.Struct)] ref object pvIndex, [In] [MarshalAs(UnmanagedType.Interface)] Tab ppTab);
        
        [DispIdAttribute(((int)(3)))]
        void Remove([In] [MarshalAs(UnmanagedType.Struct)] ref object pvIndex);
        
        [DispIdAttribute(((int)(4)))]
        void Clear();
        
        /// <summary>
        /// Every argument to Add is optional. The caption and image travel as VARIANTs like the
        /// rest.
        /// </summary>
        [DispIdAttribute(((int)(5)))]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        Tab Add([In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object pvIndex, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object pvKey, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object pvCaption, [In] [MarshalAs(UnmanagedType.Struct)] [Optional] ref object pvImage);
        
        [DispIdAttribute(((int)(-4)))]
        [TypeLibFuncAttribute(((short)(64)))]
        [return: MarshalAsAttribute(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, Cu" +
            "stomMarshalers, Version=1.0.3300.0, Culture=neutral, PublicKeyToken=b03f5f7f11d5" +
            "0a3a")]
        System.Collections.IEnumerator GetEnumerator();
    }
    
    public interface Tabs : ITabs {
    }
    
    public interface Tab {
    }
    
    public interface IToolbar {
        
        /// <summary>
        /// MouseIcon is DispId 4 on the toolbar and ImageList is 5, the reverse of the numbers
        /// ITreeView gives ImageList (3) and MouseIcon (8).
        /// </summary>
        [DispIdAttribute(((int)(4)))]
        void let_MouseIcon([In] [MarshalAs(UnmanagedType.Interface)] [ComAliasNameAttribute("stdole.IPictureDisp")] stdole.IPictureDisp ppMouseIcon);
        
        [DispIdAttribute(((int)(5)))]
        void let_ImageList([In] [MarshalAs(UnmanagedType.IDispatch)] object ppImageList);
        
        [DispIdAttribute(((int)(-550)))]
        void Refresh();
        
        [DispIdAttribute(((int)(10)))]
        void Customize();
        
        /// <summary>
        /// Key, Subkey and Value are each marshalled as a BSTR string.
        /// </summary>
        [DispIdAttribute(((int)(11)))]
        void SaveToolbar([In] [MarshalAs(UnmanagedType.BStr)] string Key, [In] [MarshalAs(UnmanagedType.BStr)] string Subkey, [In] [MarshalAs(UnmanagedType.BStr)] string Value);
        
        /// <summary>
        /// RestoreToolbar takes the same three BSTR parameters, in the same order, as SaveToolbar.
        /// </summary>
        [DispIdAttribute(((int)(12)))]
        void RestoreToolbar([In] [MarshalAs(UnmanagedType.BStr)] string Key, [In] [MarshalAs(UnmanagedType.BStr)] string Subkey, [In] [MarshalAs(UnmanagedType.BStr)] string Value);
        
        [DispIdAttribute(((int)(1552)))]
        void OLEDrag();
        
        [DispIdAttribute(((int)(-552)))]
        [TypeLibFuncAttribute(((short)(64)))]
        void AboutBox();
    }
    
    public interface Toolbar : IToolbar {
    }
    
    public interface IToolbarEvents_Event {
    }
    
    public interface ITreeView {
        
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(1)))]
        void let_DropHighlight([In] [MarshalAs(UnmanagedType.Struct)] ref object ppNode);
        
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(3)))]
        void let_ImageList([In] [MarshalAs(UnmanagedType.IDispatch)] object ppImageList);
        
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(8)))]
        void let_MouseIcon([In] [MarshalAs(UnmanagedType.Interface)] [ComAliasNameAttribute("stdole.IPictureDisp")] stdole.IPictureDisp ppMouseIcon);
        
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(11)))]
        void let_SelectedItem([In] [MarshalAs(UnmanagedType.Struct)] ref object ppNode);
        
        /// <summary>
        /// -512 is DISPID_FONT. The font crosses as an IFontDisp pointer under the alias
        /// stdole.IFontDisp.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(-512)))]
        void let_Font([In] [MarshalAs(UnmanagedType.Interface)] [ComAliasNameAttribute("stdole.IFontDisp")] stdole.IFontDisp ppFont);
        
        /// <summary>
        /// HitTest takes the point as two floats and returns the Node found there as an interface
        /// pointer.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(14)))]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        Node HitTest([In] float x, [In] float y);
        
        /// <summary>
        /// The count comes back as a plain int return value.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(15)))]
        int GetVisibleCount();
        
        /// <summary>
        /// StartLabelEdit takes no arguments and uses DispId 16.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(16)))]
        void StartLabelEdit();
        
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(-550)))]
        void Refresh();
        
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(-552)))]
        [TypeLibFuncAttribute(((short)(64)))]
        void AboutBox();
        
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(((int)(1552)))]
        void OLEDrag();
    }
    
    public interface TreeView : ITreeView {
    }
    
    /// <summary>
    /// The tree view's event interface is empty like the other *Events_Event types, so no event
    /// signatures are declared.
    /// </summary>
    public interface ITreeViewEvents_Event {
    }
}
