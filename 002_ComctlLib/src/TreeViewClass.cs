/*
 * Exposes a COM tree view control to managed code as a class with no managed bodies. Each extern
 * member is bound by the runtime's COM interop to the object created from the GUID on the class.
 * Calls are dispatched by each member's DispId, and arguments cross the boundary as their
 * MarshalAs attributes say.
 */
namespace ComctlLib
{
  /// <summary>
  /// ComImport makes new TreeViewClass() create the COM object by this GUID.
  /// ClassInterfaceType.None adds no generated class interface, so members come from the
  /// implemented interfaces. ComSourceInterfaces names ITreeViewEvents as the event source, with
  /// the list ending in two null characters.
  /// </summary>
  [System.Runtime.InteropServices.ComImport()]
  [System.Runtime.InteropServices.Guid("0713E8A2-850A-101B-AFC0-4210102A8DA7")]
  [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
  [System.Runtime.InteropServices.ComSourceInterfaces("ComctlLib.ITreeViewEvents\0\0")]
  [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FControl | System.Runtime.InteropServices.TypeLibTypeFlags.FLicensed | System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
  public class TreeViewClass : ComctlLib.ITreeView, ComctlLib.TreeView, ComctlLib.ITreeViewEvents_Event
  {
    
    /// <summary>
    /// UnmanagedType.Struct on an object passes the node as a VARIANT by reference, so the callee
    /// may get a node object or another VARIANT value, such as an empty one from null.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(1)]
    public virtual extern void let_DropHighlight([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object ppNode);
    
    
    /// <summary>
    /// The image list must reach COM as an IDispatch pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(3)]
    public virtual extern void let_ImageList([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ppImageList);
    
    
    /// <summary>
    /// The cursor picture goes across as an stdole IPictureDisp interface pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(8)]
    public virtual extern void let_MouseIcon([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.ComAliasName("stdole.IPictureDisp")] stdole.IPictureDisp ppMouseIcon);
    
    
    /// <summary>
    /// Takes its node as a by-reference VARIANT, like let_DropHighlight.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(11)]
    public virtual extern void let_SelectedItem([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object ppNode);
    
    
    /// <summary>
    /// -512 is the standard dispatch ID for the stock Font property, set here from an IFontDisp.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(-512)]
    public virtual extern void let_Font([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.ComAliasName("stdole.IFontDisp")] stdole.IFontDisp ppFont);
    
    
    /// <summary>
    /// Asks the control which node lies at the point x, y and returns it as a Node interface
    /// pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(14)]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
    public virtual extern Node HitTest([System.Runtime.InteropServices.In] float x, [System.Runtime.InteropServices.In] float y);
    
    
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(15)]
    public virtual extern int GetVisibleCount();
    
    
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(16)]
    public virtual extern void StartLabelEdit();
    
    
    /// <summary>
    /// -550 is the standard Refresh dispatch ID.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(-550)]
    public virtual extern void Refresh();
    
    
    /// <summary>
    /// -552 is the standard AboutBox dispatch ID. FHidden only hides the method from type library
    /// browsers, and it stays callable.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(-552)]
    [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
    public virtual extern void AboutBox();
    
    
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(1552)]
    public virtual extern void OLEDrag();
  }
}
