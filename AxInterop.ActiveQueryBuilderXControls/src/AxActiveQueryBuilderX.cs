/*
 * Presents a COM ActiveX control as a .NET control by deriving from AxHost and forwarding its
 * properties, methods and events across the COM boundary. Nothing works until AttachInterfaces
 * stores the control's interface in ocx, and every forwarding member reads that one field, so the
 * required order is construct, attach, then use. Colors and fonts go through AxHost's static
 * conversion helpers in both directions. Strings, numbers, enums and option objects pass through
 * unchanged. Control events arrive through the multicaster that CreateSink connects with a
 * connection-point cookie and DetachSink disconnects. Each public event keeps its handlers in its
 * own private delegate field, which a matching internal RaiseOn method invokes.
 */
namespace AxInterop.ActiveQueryBuilderXControls
{
	using System;
	using System.Runtime.InteropServices;
	using System.ComponentModel;
	using System.Drawing;
	using System.Windows.Forms;
	using AxHost = AxHosting.AxHost;
	/// <summary>
	/// The CLSID here and the string passed to the base constructor must stay identical. AxHost
	/// creates the control from the constructor's value, so changing only one of them makes the
	/// wrapper host a different COM class than the attribute declares.
	/// </summary>
	[AxHost.ClsidAttribute("{c4c9f1e5-2e72-4b58-ba61-6d63730fb7c8}")]
	[DesignTimeVisibleAttribute(true)]
	public class AxActiveQueryBuilderX : AxHost
	{
		/// <summary>
		/// The control is not created here. The interface pointer is obtained later in
		/// AttachInterfaces, so no member that touches the control can be used from the
		/// constructor.
		/// </summary>
		public AxActiveQueryBuilderX() : 
				base("c4c9f1e5-2e72-4b58-ba61-6d63730fb7c8")
		{
			// This routes the designer's About command to AboutBox below. AboutBox throws if the
			// control has not been attached yet.
			SetAboutBoxDelegate(new AboutBoxDelegate(this.AboutBox));
		}
		
		/// <summary>
		/// This stays null until AttachInterfaces succeeds. Every wrapper member except Enabled
		/// checks it and throws InvalidActiveXStateException instead of dereferencing null, naming
		/// the member and whether it was a get, set or method call.
		/// </summary>
		private Interop.ActiveQueryBuilderXControls.IActiveQueryBuilderX ocx;
		
		/// <summary>
		/// This receives the control's COM events and belongs to this wrapper. It is created in
		/// CreateSink with this instance as its owner.
		/// </summary>
		private AxActiveQueryBuilderXEventMulticaster eventMulticaster;
		
		/// <summary>
		/// This stays null if CreateSink failed before the connection point was made. DetachSink
		/// relies on its own catch to absorb the resulting exception.
		/// </summary>
		private AxHost.ConnectionPointCookie cookie;
		/// <summary>
		/// Hidden serialization keeps the designer from writing this value into generated form
		/// code. A value written there would be set before the control exists and would throw
		/// InvalidActiveXStateException.
		/// </summary>
		[DispId(202)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual string ConnectionString
		{
			// Each read goes to the control, and the wrapper keeps no copy. The value returned is
			// whatever the control holds at the moment of the call, so two reads can differ if the
			// control changed it in between.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ConnectionString", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ConnectionString;
			}
			// The string is forwarded as given. This side does no trimming, validation or null
			// check, so an empty or null value is not rejected before it crosses to the control.
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ConnectionString", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ConnectionString = value;
			}
		}
		/// <summary>
		/// The dispatch ID in the attribute is the one this property uses on the control's
		/// interface. The getter and setter forward directly, so reading Connected right after
		/// Connect or Disconnect reports the control's own state rather than a flag kept by the
		/// wrapper.
		/// </summary>
		[DispId(201)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool Connected
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("Connected", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.Connected;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("Connected", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.Connected = value;
			}
		}
		/// <summary>
		/// SQL is read and written as a plain string, and the wrapper does no parsing. SyncSQL
		/// further down writes through a different dispatch ID and has no getter, so reads of the
		/// query text have to come through this property.
		/// </summary>
		[DispId(203)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual string SQL
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SQL", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.SQL;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SQL", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.SQL = value;
			}
		}
		/// <summary>
		/// FormattedSQL has only a getter, so assigning to it does not compile. The text is fetched
		/// from the control on every read and is not cached here, so it reflects the query as it
		/// stands at the time of the call.
		/// </summary>
		[DispId(204)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual string FormattedSQL
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("FormattedSQL", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.FormattedSQL;
			}
		}
		/// <summary>
		/// Boolean flags such as this one forward true or false directly. The setter touches
		/// nothing on the wrapper itself, so the host control's own Visible state and layout are
		/// unchanged by it.
		/// </summary>
		[DispId(206)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool TreeVisible
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TreeVisible", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.TreeVisible;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TreeVisible", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.TreeVisible = value;
			}
		}
		/// <summary>
		/// This follows the same pattern as TreeVisible under its own dispatch ID. Setting it
		/// before attachment throws rather than being stored for later, which is unlike the Enabled
		/// setter.
		/// </summary>
		[DispId(208)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool ColumnsPaneVisible
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ColumnsPaneVisible", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ColumnsPaneVisible;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ColumnsPaneVisible", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ColumnsPaneVisible = value;
			}
		}
		/// <summary>
		/// The int is forwarded with no range check. Zero, negative or very large widths reach the
		/// control as given, and no clamping happens on this side.
		/// </summary>
		[DispId(209)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual int TreePaneSplitterWidth
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TreePaneSplitterWidth", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.TreePaneSplitterWidth;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TreePaneSplitterWidth", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.TreePaneSplitterWidth = value;
			}
		}
		/// <summary>
		/// Like TreePaneSplitterWidth, this int is passed through unchanged. ColumnsPaneHeight
		/// further down is a separate property with a different dispatch ID, and this wrapper does
		/// not tie the two together.
		/// </summary>
		[DispId(210)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual int ColumnPaneSplitterHeight
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ColumnPaneSplitterHeight", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ColumnPaneSplitterHeight;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ColumnPaneSplitterHeight", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ColumnPaneSplitterHeight = value;
			}
		}
		/// <summary>
		/// BorderWidth is forwarded without bounds checks. A value such as -1 is not rejected here
		/// and goes to the control as it is.
		/// </summary>
		[DispId(211)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual int BorderWidth
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("BorderWidth", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.BorderWidth;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("BorderWidth", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.BorderWidth = value;
			}
		}
		/// <summary>
		/// Enum values are forwarded without an Enum.IsDefined check. An integer cast to
		/// TaqbxBorderStyle that matches no named member still compiles and still reaches the
		/// control.
		/// </summary>
		[DispId(212)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.TaqbxBorderStyle BorderStyle
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("BorderStyle", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.BorderStyle;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("BorderStyle", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.BorderStyle = value;
			}
		}
		/// <summary>
		/// BkImageDarkness uses its own interop enum type and follows the same unchecked
		/// pass-through as BorderStyle. Only the compiler's type check applies to the value.
		/// </summary>
		[DispId(207)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.TaqbxBkImageDarkness BkImageDarkness
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("BkImageDarkness", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.BkImageDarkness;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("BkImageDarkness", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.BkImageDarkness = value;
			}
		}
		/// <summary>
		/// This property is typed TaqbListStyle, a different interop enum from the Taqbx types used
		/// elsewhere. Values must come from that type, because enums do not convert to one another
		/// implicitly.
		/// </summary>
		[DispId(213)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.TaqbListStyle AddObjectListStyle
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("AddObjectListStyle", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.AddObjectListStyle;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("AddObjectListStyle", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.AddObjectListStyle = value;
			}
		}
		/// <summary>
		/// SQLFormatRightMargin is a plain int forwarded unchanged. DynamicRightMargin further down
		/// is a separate bool at another dispatch ID, and the wrapper does not couple the two.
		/// </summary>
		[DispId(216)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual int SQLFormatRightMargin
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SQLFormatRightMargin", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.SQLFormatRightMargin;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SQLFormatRightMargin", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.SQLFormatRightMargin = value;
			}
		}
		/// <summary>
		/// DefaultTableWidth keeps no default on this side. Before attachment there is nothing to
		/// read, and the getter throws instead of returning a fallback.
		/// </summary>
		[DispId(222)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual int DefaultTableWidth
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("DefaultTableWidth", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.DefaultTableWidth;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("DefaultTableWidth", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.DefaultTableWidth = value;
			}
		}
		/// <summary>
		/// SQLSyntax is read-write. UsedSQLSyntax further down shares the TaqbxSyntax type but has
		/// only a getter. The wrapper reads each one from the control separately and never copies
		/// one into the other.
		/// </summary>
		[DispId(223)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.TaqbxSyntax SQLSyntax
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SQLSyntax", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.SQLSyntax;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SQLSyntax", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.SQLSyntax = value;
			}
		}
		/// <summary>
		/// ObjectsTreeVisible is a separate flag from TreeVisible, with its own dispatch ID.
		/// Setting one leaves the other untouched as far as this wrapper is concerned.
		/// </summary>
		[DispId(224)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool ObjectsTreeVisible
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ObjectsTreeVisible", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ObjectsTreeVisible;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ObjectsTreeVisible", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ObjectsTreeVisible = value;
			}
		}
		/// <summary>
		/// The node flags from here through ProceduresNodeExpanded come in Visible and Expanded
		/// pairs, each with its own dispatch ID. An assignment sets only the one named property,
		/// and no relation between the two halves of a pair is enforced here.
		/// </summary>
		[DispId(225)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool TableNodeVisible
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TableNodeVisible", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.TableNodeVisible;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TableNodeVisible", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.TableNodeVisible = value;
			}
		}
		/// <summary>
		/// TableNodeExpanded is read and written independently of TableNodeVisible. Setting
		/// Expanded to true while Visible is false is not prevented by the wrapper.
		/// </summary>
		[DispId(226)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool TableNodeExpanded
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TableNodeExpanded", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.TableNodeExpanded;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TableNodeExpanded", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.TableNodeExpanded = value;
			}
		}
		[DispId(227)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool ViewNodeVisible
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ViewNodeVisible", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ViewNodeVisible;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ViewNodeVisible", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ViewNodeVisible = value;
			}
		}
		[DispId(228)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool ViewNodeExpanded
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ViewNodeExpanded", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ViewNodeExpanded;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ViewNodeExpanded", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ViewNodeExpanded = value;
			}
		}
		/// <summary>
		/// ProceduresNodeVisible and ProceduresNodeExpanded complete the pairs started by the table
		/// and view flags. They use dispatch IDs 229 and 230 and the same unchecked bool
		/// forwarding.
		/// </summary>
		[DispId(229)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool ProceduresNodeVisible
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ProceduresNodeVisible", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ProceduresNodeVisible;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ProceduresNodeVisible", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ProceduresNodeVisible = value;
			}
		}
		[DispId(230)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool ProceduresNodeExpanded
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ProceduresNodeExpanded", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ProceduresNodeExpanded;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ProceduresNodeExpanded", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ProceduresNodeExpanded = value;
			}
		}
		/// <summary>
		/// ObjectsTreeWidth is an int passed through with no range check. It is distinct from
		/// TreePaneSplitterWidth, and setting one does not change the other here.
		/// </summary>
		[DispId(231)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual int ObjectsTreeWidth
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ObjectsTreeWidth", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ObjectsTreeWidth;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ObjectsTreeWidth", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ObjectsTreeWidth = value;
			}
		}
		/// <summary>
		/// GroupObjectsBySchema forwards a bool. The wrapper does not refresh, reload or re-read
		/// anything when this value changes.
		/// </summary>
		[DispId(232)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool GroupObjectsBySchema
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("GroupObjectsBySchema", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.GroupObjectsBySchema;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("GroupObjectsBySchema", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.GroupObjectsBySchema = value;
			}
		}
		/// <summary>
		/// ColumnsPaneHeight and ColumnPaneSplitterHeight are distinct properties with dispatch IDs
		/// 235 and 210. The wrapper keeps no relation between them, so each must be set on its own.
		/// </summary>
		[DispId(235)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual int ColumnsPaneHeight
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ColumnsPaneHeight", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ColumnsPaneHeight;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ColumnsPaneHeight", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ColumnsPaneHeight = value;
			}
		}
		/// <summary>
		/// ComAliasName records that the COM side is a 32-bit OLE_COLOR, not a .NET Color. Both
		/// accessors convert through AxHost, so system colors and RGB values survive the round
		/// trip.
		/// </summary>
		[DispId(236)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		[ComAliasName("System.UInt32")]
		public virtual System.Drawing.Color BkColor
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("BkColor", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				// GetColorFromOleColor maps an OLE system-color index back to the matching
				// System.Drawing system color and otherwise decodes RGB.
				return AxHost.GetColorFromOleColor(ocx.BkColor);
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("BkColor", AxHost.ActiveXInvokeKind.PropertySet);
				}
				// The value must go through GetOleColorFromColor. Assigning a raw ARGB integer
				// would put the bytes in the wrong order for OLE.
				ocx.BkColor = AxHost.GetOleColorFromColor(value);
			}
		}
		/// <summary>
		/// Browsable(false) keeps this object-valued option set out of the property grid. It can be
		/// used only from code, and only after the control is attached.
		/// </summary>
		[DispId(214)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.aqbxSelectFormat SQLFormatMain
		{
			// The getter hands back whatever aqbxSelectFormat reference the control returns,
			// without copying or wrapping it. The setter replaces the reference on the control
			// with the caller's object.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SQLFormatMain", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.SQLFormatMain;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SQLFormatMain", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.SQLFormatMain = value;
			}
		}
		/// <summary>
		/// SQLFormatFrom, SQLFormatExpression and SQLFormatCTE share the aqbxSelectFormat type with
		/// SQLFormatMain but use separate dispatch IDs. Nothing here stops the same object from
		/// being assigned to more than one of them.
		/// </summary>
		[DispId(215)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.aqbxSelectFormat SQLFormatFrom
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SQLFormatFrom", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.SQLFormatFrom;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SQLFormatFrom", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.SQLFormatFrom = value;
			}
		}
		[DispId(219)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.aqbxSelectFormat SQLFormatExpression
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SQLFormatExpression", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.SQLFormatExpression;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SQLFormatExpression", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.SQLFormatExpression = value;
			}
		}
		/// <summary>
		/// TreeOptions is a read-write object property. TreeOptionsMetadata further down has a
		/// different interop type and dispatch ID, so the two objects are not interchangeable.
		/// </summary>
		[DispId(220)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.aqbxTreeOptions TreeOptions
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TreeOptions", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.TreeOptions;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TreeOptions", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.TreeOptions = value;
			}
		}
		/// <summary>
		/// -518 is the standard OLE DISPID for Caption, so containers that use standard dispatch
		/// IDs reach this property.
		/// </summary>
		[DispId(-518)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual string Caption
		{
			// Caption is forwarded as a string. Nothing in this wrapper links it to the base
			// control's Text property, so setting one does not update the other.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("Caption", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.Caption;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("Caption", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.Caption = value;
			}
		}
		/// <summary>
		/// -514 is the standard OLE DISPID for Enabled. This property overrides Control.Enabled, so
		/// the Windows Forms state and the control's own state have to be kept in step.
		/// </summary>
		[DispId(-514)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public override bool Enabled
		{
			get
			{
				// Unlike the other members, this never throws. Before the control is attached, or
				// while AxHost reports its properties as not valid, the getter answers from the
				// Windows Forms state instead.
				if (((ocx != null) 
							&& PropsValid()))
				{
					return ocx.Enabled;
				}
				else
				{
					return base.Enabled;
				}
			}
			set
			{
				// The base state is set first and unconditionally, so the value is kept even when
				// no control exists yet. The control is updated only when it is attached.
				base.Enabled = value;
				// If ocx.Enabled throws, base.Enabled has already been changed. After such an
				// exception the Windows Forms state and the control's state can disagree.
				if ((ocx != null))
				{
					ocx.Enabled = value;
				}
			}
		}
		/// <summary>
		/// LoginPrompt is a plain bool forwarded in each direction. The wrapper shows no prompt of
		/// its own, whatever the value is.
		/// </summary>
		[DispId(205)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool LoginPrompt
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("LoginPrompt", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.LoginPrompt;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("LoginPrompt", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.LoginPrompt = value;
			}
		}
		/// <summary>
		/// LinksStyle takes a TaqbxLinkStyle that only the compiler checks. Any integer cast to
		/// that enum is forwarded unchanged.
		/// </summary>
		[DispId(237)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.TaqbxLinkStyle LinksStyle
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("LinksStyle", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.LinksStyle;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("LinksStyle", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.LinksStyle = value;
			}
		}
		/// <summary>
		/// The flag is only forwarded. The wrapper applies no quoting to strings such as SQL or
		/// LayoutSQL on its side.
		/// </summary>
		[DispId(238)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool QuoteAllIdentifiers
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("QuoteAllIdentifiers", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.QuoteAllIdentifiers;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("QuoteAllIdentifiers", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.QuoteAllIdentifiers = value;
			}
		}
		/// <summary>
		/// ColumnWidthExpression is an int forwarded without bounds checks, in whatever unit the
		/// control uses. No conversion is applied here.
		/// </summary>
		[DispId(240)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual int ColumnWidthExpression
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ColumnWidthExpression", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ColumnWidthExpression;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ColumnWidthExpression", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ColumnWidthExpression = value;
			}
		}
		/// <summary>
		/// LayoutSQL is hidden from both the property grid and designer serialization, so it can be
		/// set only from code once the control is attached. It is a separate string from SQL with
		/// its own dispatch ID.
		/// </summary>
		[DispId(241)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual string LayoutSQL
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("LayoutSQL", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.LayoutSQL;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("LayoutSQL", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.LayoutSQL = value;
			}
		}
		/// <summary>
		/// This count is read-only and comes from the control on each read. It pairs with
		/// get_Parameter, which passes its index through without checking it against this count.
		/// </summary>
		[DispId(242)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual int ParametersCount
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ParametersCount", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ParametersCount;
			}
		}
		/// <summary>
		/// ComAliasName marks the COM type as stdole.IFontDisp. Fonts cross the boundary only
		/// through AxHost's GetFontFromIFont and GetIFontFromFont conversions, never as the same
		/// object.
		/// </summary>
		[DispId(245)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		[ComAliasName("stdole.IFontDisp")]
		public virtual Font TablesFont
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TablesFont", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				// The getter builds a Font from the control's IFontDisp, so changing the returned
				// Font does not change the control. Assign a new Font to the property instead.
				return ((Font)(AxHost.GetFontFromIFont(ocx.TablesFont)));
			}
			// The Font is converted through GetIFontFromFont before assignment.
			// System.Drawing.Font is immutable, so changing a font here means assigning a new Font
			// rather than editing the old one.
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TablesFont", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.TablesFont = ((stdole.IFontDisp)(AxHost.GetIFontFromFont(value)));
			}
		}
		/// <summary>
		/// This uses the same conversion pair as TablesFont, on dispatch ID 246. Each font property
		/// is independent, and setting one does not change the others.
		/// </summary>
		[DispId(246)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		[ComAliasName("stdole.IFontDisp")]
		public virtual Font SelectListFont
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SelectListFont", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ((Font)(AxHost.GetFontFromIFont(ocx.SelectListFont)));
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SelectListFont", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.SelectListFont = ((stdole.IFontDisp)(AxHost.GetIFontFromFont(value)));
			}
		}
		/// <summary>
		/// StructureTreeFont follows the TablesFont pattern: the getter converts from IFontDisp and
		/// the setter converts to it. Both conversions are skipped only when the null check throws
		/// first.
		/// </summary>
		[DispId(247)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		[ComAliasName("stdole.IFontDisp")]
		public virtual Font StructureTreeFont
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("StructureTreeFont", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ((Font)(AxHost.GetFontFromIFont(ocx.StructureTreeFont)));
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("StructureTreeFont", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.StructureTreeFont = ((stdole.IFontDisp)(AxHost.GetIFontFromFont(value)));
			}
		}
		/// <summary>
		/// ObjectsTreeFont is the last of the four font properties. Like the others, it can be set
		/// only after attachment.
		/// </summary>
		[DispId(248)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		[ComAliasName("stdole.IFontDisp")]
		public virtual Font ObjectsTreeFont
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ObjectsTreeFont", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ((Font)(AxHost.GetFontFromIFont(ocx.ObjectsTreeFont)));
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ObjectsTreeFont", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ObjectsTreeFont = ((stdole.IFontDisp)(AxHost.GetIFontFromFont(value)));
			}
		}
		/// <summary>
		/// This is read-only. The returned COM object is the control's own filter object, which is
		/// configured through its members rather than by replacing it.
		/// </summary>
		[DispId(249)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.aqbxMetadataFilter MetadataFilter
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("MetadataFilter", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.MetadataFilter;
			}
		}
		[DispId(250)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.aqbxMetadataContainer MetadataContainer
		{
			// This is read-only. The getter returns the control's aqbxMetadataContainer reference
			// without wrapping it, and there is no setter to replace it.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("MetadataContainer", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.MetadataContainer;
			}
		}
		[DispId(251)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.aqbxMetadataDatabases MetadataDatabases
		{
			// MetadataDatabases is read-only in the same way. The returned object is whatever the
			// control gives back, including null if the control returns none, since the wrapper
			// does not check the result.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("MetadataDatabases", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.MetadataDatabases;
			}
		}
		[DispId(252)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.aqbxQueryStatistics QueryStatistics
		{
			// QueryStatistics has a getter only and returns the control's object as received. Each
			// read calls the control again instead of reusing an earlier reference.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("QueryStatistics", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.QueryStatistics;
			}
		}
		[DispId(253)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.TaqbxIdentCaseSens IdentCaseSens
		{
			// IdentCaseSens forwards a TaqbxIdentCaseSens value. No check beyond the compiler's
			// type check applies, so an out-of-range cast value reaches the control unchanged.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("IdentCaseSens", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.IdentCaseSens;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("IdentCaseSens", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.IdentCaseSens = value;
			}
		}
		[DispId(255)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool WorkOffline
		{
			// WorkOffline is a bool forwarded both ways. The wrapper does not call Connect or
			// Disconnect when it changes.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("WorkOffline", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.WorkOffline;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("WorkOffline", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.WorkOffline = value;
			}
		}
		[DispId(256)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.TaqbxTabStyle TabStyle
		{
			// TabStyle takes its own interop enum and is forwarded unchecked, like the other
			// Taqbx-typed properties.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TabStyle", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.TabStyle;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TabStyle", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.TabStyle = value;
			}
		}
		[DispId(257)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.aqbxMetadataTreeOptions TreeOptionsMetadata
		{
			// Unlike MetadataFilter, this object property has a setter. The control's
			// aqbxMetadataTreeOptions reference can therefore be replaced as well as read.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TreeOptionsMetadata", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.TreeOptionsMetadata;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TreeOptionsMetadata", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.TreeOptionsMetadata = value;
			}
		}
		/// <summary>
		/// This property is write-only; there is no getter to read the value back. Use SQL to read
		/// the query text.
		/// </summary>
		[DispId(258)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual string SyncSQL
		{
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SyncSQL", AxHost.ActiveXInvokeKind.PropertySet);
				}
				// The value is sent through SyncSQL's own dispatch ID, not through SQL. Any
				// difference in how the control handles the two assignments comes from the
				// control.
				ocx.SyncSQL = value;
			}
		}
		[DispId(259)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.aqbxLocalizer Localizer
		{
			// Localizer is read-only and returns the control's aqbxLocalizer reference unchanged.
			// Hidden serialization keeps it out of designer-generated code.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("Localizer", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.Localizer;
			}
		}
		[DispId(260)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual int ConnectionTimeout
		{
			// ConnectionTimeout and CommandTimeout are separate ints forwarded unchanged. The
			// wrapper applies no unit conversion, so the number is taken in whatever unit the
			// control uses.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ConnectionTimeout", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ConnectionTimeout;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ConnectionTimeout", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ConnectionTimeout = value;
			}
		}
		[DispId(263)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual int MaxTableHeight
		{
			// MaxTableHeight is an int with no range check on this side. A zero or negative value
			// is passed along rather than rejected.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("MaxTableHeight", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.MaxTableHeight;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("MaxTableHeight", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.MaxTableHeight = value;
			}
		}
		[DispId(264)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.TaqbxObjectPrefixSkippingType ObjectPrefixSkipping
		{
			// ObjectPrefixSkipping takes a TaqbxObjectPrefixSkippingType and forwards it with only
			// the compiler's type check.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ObjectPrefixSkipping", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ObjectPrefixSkipping;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ObjectPrefixSkipping", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ObjectPrefixSkipping = value;
			}
		}
		[DispId(265)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool UseCustomExpressionBuilder
		{
			// This flag shares its name stem with the OnCustomExpressionBuilder event further
			// down. The wrapper itself does not subscribe to or raise that event when the flag
			// changes.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("UseCustomExpressionBuilder", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.UseCustomExpressionBuilder;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("UseCustomExpressionBuilder", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.UseCustomExpressionBuilder = value;
			}
		}
		[DispId(266)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual string FormattedServerSQL
		{
			// FormattedServerSQL has only a getter. It is fetched from the control on each read
			// and kept apart from FormattedSQL, which uses dispatch ID 204.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("FormattedServerSQL", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.FormattedServerSQL;
			}
		}
		[DispId(267)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.TaqbxOuterKeywordInLinks OuterKeywordInLinks
		{
			// The TaqbxOuterKeywordInLinks type is reused by InnerKeywordInLinks,
			// AsKeywordInExpressionAlias and AsKeywordInObjectAlias. Values of that type can be
			// assigned to any of the four, and each goes to its own dispatch ID.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("OuterKeywordInLinks", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.OuterKeywordInLinks;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("OuterKeywordInLinks", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.OuterKeywordInLinks = value;
			}
		}
		[DispId(268)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool UseAltNames
		{
			// UseAltNames is a bool forwarded unchanged. The wrapper does not rewrite names on its
			// side when it is set.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("UseAltNames", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.UseAltNames;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("UseAltNames", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.UseAltNames = value;
			}
		}
		[DispId(269)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool TableChecksCountInCaption
		{
			// TableChecksCountInCaption forwards a bool. It is independent of Caption, which is a
			// separate string property.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TableChecksCountInCaption", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.TableChecksCountInCaption;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TableChecksCountInCaption", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.TableChecksCountInCaption = value;
			}
		}
		[DispId(270)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.aqbxSelectListOptions SelectListOptions
		{
			// SelectListOptions is read-only. Settings change through the returned object's own
			// members, because there is no setter to replace the object.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SelectListOptions", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.SelectListOptions;
			}
		}
		[DispId(271)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool ParsingErrorOnUnknownObjects
		{
			// This bool is forwarded unchanged. The wrapper performs no parsing of its own, so it
			// has no check of its own to switch on or off.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ParsingErrorOnUnknownObjects", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ParsingErrorOnUnknownObjects;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ParsingErrorOnUnknownObjects", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ParsingErrorOnUnknownObjects = value;
			}
		}
		[DispId(272)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.aqbxSupportedSyntaxes SupportedSyntaxes
		{
			// SupportedSyntaxes is a read-only object returned as the control supplies it. It is
			// separate from the SQLSyntax enum property.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SupportedSyntaxes", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.SupportedSyntaxes;
			}
		}
		[DispId(273)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		[ComAliasName("System.UInt32")]
		public virtual System.Drawing.Color SubqueriesTabColor
		{
			// This uses the same OLE color conversion pair as BkColor. Any Color the caller
			// passes, including named system colors, goes through GetOleColorFromColor before
			// crossing to the control.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SubqueriesTabColor", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return AxHost.GetColorFromOleColor(ocx.SubqueriesTabColor);
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SubqueriesTabColor", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.SubqueriesTabColor = AxHost.GetOleColorFromColor(value);
			}
		}
		[DispId(274)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		[ComAliasName("System.UInt32")]
		public virtual System.Drawing.Color SelectListColor
		{
			// SelectListColor repeats the color pattern on dispatch ID 274. The ComAliasName above
			// it records that the COM value is a 32-bit unsigned integer.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SelectListColor", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return AxHost.GetColorFromOleColor(ocx.SelectListColor);
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SelectListColor", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.SelectListColor = AxHost.GetOleColorFromColor(value);
			}
		}
		[DispId(275)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		[ComAliasName("System.UInt32")]
		public virtual System.Drawing.Color BorderColor
		{
			// BorderColor is converted the same way. It does not touch BorderStyle or BorderWidth,
			// which are separate properties.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("BorderColor", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return AxHost.GetColorFromOleColor(ocx.BorderColor);
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("BorderColor", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.BorderColor = AxHost.GetOleColorFromColor(value);
			}
		}
		[DispId(276)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		[ComAliasName("System.UInt32")]
		public virtual System.Drawing.Color TablesColor
		{
			// TablesColor is the last of this run of color properties. All of them convert in the
			// getter and the setter and keep no cached Color.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TablesColor", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return AxHost.GetColorFromOleColor(ocx.TablesColor);
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("TablesColor", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.TablesColor = AxHost.GetOleColorFromColor(value);
			}
		}
		[DispId(277)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual string PropertiesXML
		{
			// PropertiesXML is a read-write string at dispatch ID 277. The wrapper does not parse
			// or validate the XML in either direction.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("PropertiesXML", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.PropertiesXML;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("PropertiesXML", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.PropertiesXML = value;
			}
		}
		[DispId(281)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.TaqbxSyntax UsedSQLSyntax
		{
			// UsedSQLSyntax has only a getter. It can be read to see what the control reports, but
			// it cannot be assigned through this wrapper.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("UsedSQLSyntax", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.UsedSQLSyntax;
			}
		}
		[DispId(282)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual int CommandTimeout
		{
			// CommandTimeout is forwarded unchanged, in the same way as ConnectionTimeout, and has
			// its own dispatch ID.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("CommandTimeout", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.CommandTimeout;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("CommandTimeout", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.CommandTimeout = value;
			}
		}
		[DispId(283)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool AllowSleepMode
		{
			// AllowSleepMode is a read-write bool. The wrapper does not check it before raising
			// OnSleep or OnWake; those events are raised only through their RaiseOn methods.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("AllowSleepMode", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.AllowSleepMode;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("AllowSleepMode", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.AllowSleepMode = value;
			}
		}
		[DispId(284)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool SleepMode
		{
			// SleepMode has only a getter, so the state can be read but not assigned here. It is
			// fetched from the control on each read.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SleepMode", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.SleepMode;
			}
		}
		[DispId(285)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool ParenthesizeANDGroups
		{
			// ParenthesizeANDGroups and ParenthesizeSingleCriterion are separate bools. Setting
			// one leaves the other as it was.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ParenthesizeANDGroups", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ParenthesizeANDGroups;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ParenthesizeANDGroups", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ParenthesizeANDGroups = value;
			}
		}
		[DispId(286)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool ParenthesizeSingleCriterion
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ParenthesizeSingleCriterion", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ParenthesizeSingleCriterion;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ParenthesizeSingleCriterion", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ParenthesizeSingleCriterion = value;
			}
		}
		[DispId(287)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool AddObjectModal
		{
			// AddObjectModal and AddObjectEnabled are independent bools forwarded unchanged.
			// AddObjectToQuery further down is a method and does not read either of them on this
			// side.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("AddObjectModal", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.AddObjectModal;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("AddObjectModal", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.AddObjectModal = value;
			}
		}
		[DispId(288)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool AddObjectEnabled
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("AddObjectEnabled", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.AddObjectEnabled;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("AddObjectEnabled", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.AddObjectEnabled = value;
			}
		}
		[DispId(289)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.aqbxFieldsListOptions FieldsListOptions
		{
			// FieldsListOptions is read-only and returns the control's object unwrapped.
			// LinkOptions below follows the same pattern.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("FieldsListOptions", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.FieldsListOptions;
			}
		}
		[DispId(290)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.aqbxLinkOptions LinkOptions
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("LinkOptions", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.LinkOptions;
			}
		}
		[DispId(291)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool DenyIntoClause
		{
			// DenyIntoClause is forwarded as a bool. The wrapper does not inspect the SQL text for
			// any clause itself.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("DenyIntoClause", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.DenyIntoClause;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("DenyIntoClause", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.DenyIntoClause = value;
			}
		}
		[DispId(292)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.TaqbxOuterKeywordInLinks InnerKeywordInLinks
		{
			// InnerKeywordInLinks is declared with the TaqbxOuterKeywordInLinks type, the same
			// type as OuterKeywordInLinks. Both accept the same set of values.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("InnerKeywordInLinks", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.InnerKeywordInLinks;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("InnerKeywordInLinks", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.InnerKeywordInLinks = value;
			}
		}
		[DispId(293)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.TaqbxOuterKeywordInLinks AsKeywordInExpressionAlias
		{
			// AsKeywordInExpressionAlias and AsKeywordInObjectAlias also use
			// TaqbxOuterKeywordInLinks, each under its own dispatch ID, 293 and 294.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("AsKeywordInExpressionAlias", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.AsKeywordInExpressionAlias;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("AsKeywordInExpressionAlias", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.AsKeywordInExpressionAlias = value;
			}
		}
		[DispId(294)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.TaqbxOuterKeywordInLinks AsKeywordInObjectAlias
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("AsKeywordInObjectAlias", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.AsKeywordInObjectAlias;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("AsKeywordInObjectAlias", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.AsKeywordInObjectAlias = value;
			}
		}
		[DispId(295)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual string SQLSyntaxParams
		{
			// SQLSyntaxParams is an unparsed string forwarded in both directions. It is separate
			// from the SQLSyntax enum.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SQLSyntaxParams", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.SQLSyntaxParams;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SQLSyntaxParams", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.SQLSyntaxParams = value;
			}
		}
		[DispId(296)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool LoadJoinsFromWhereClause
		{
			// LoadJoinsFromWhereClause is a bool forwarded unchanged. The wrapper does not reload
			// SQL when it changes.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("LoadJoinsFromWhereClause", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.LoadJoinsFromWhereClause;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("LoadJoinsFromWhereClause", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.LoadJoinsFromWhereClause = value;
			}
		}
		[DispId(297)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual string MetadataXmlFile
		{
			// The path string is forwarded as given. The wrapper does not check that the file
			// exists and does not resolve relative paths.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("MetadataXmlFile", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.MetadataXmlFile;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("MetadataXmlFile", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.MetadataXmlFile = value;
			}
		}
		[DispId(298)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual string ActiveSubQuerySQL
		{
			// ActiveSubQuerySQL and ActiveUnionSubQuerySQL below have getters only and are read
			// from the control on each access.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ActiveSubQuerySQL", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ActiveSubQuerySQL;
			}
		}
		[DispId(299)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual string ActiveUnionSubQuerySQL
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ActiveUnionSubQuerySQL", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ActiveUnionSubQuerySQL;
			}
		}
		[DispId(300)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool OLEDragAndDrop
		{
			// OLEDragAndDrop is a bool forwarded to the control. The wrapper does not change its
			// own AllowDrop or drag handling when it is set.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("OLEDragAndDrop", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.OLEDragAndDrop;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("OLEDragAndDrop", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.OLEDragAndDrop = value;
			}
		}
		[DispId(301)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.aqbxSelectFormat SQLFormatCTE
		{
			// SQLFormatCTE completes the set of aqbxSelectFormat properties. Unlike the others in
			// that set, it carries no Browsable attribute besides hidden serialization, so only
			// the attributes shown apply.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SQLFormatCTE", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.SQLFormatCTE;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SQLFormatCTE", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.SQLFormatCTE = value;
			}
		}
		[DispId(302)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.TaqbxQueryPart FilterTabsByActiveQueryPart
		{
			// FilterTabsByActiveQueryPart and FilterSQLByActiveQueryPart share the TaqbxQueryPart
			// type. They are independent settings with dispatch IDs 302 and 303.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("FilterTabsByActiveQueryPart", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.FilterTabsByActiveQueryPart;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("FilterTabsByActiveQueryPart", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.FilterTabsByActiveQueryPart = value;
			}
		}
		[DispId(303)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.TaqbxQueryPart FilterSQLByActiveQueryPart
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("FilterSQLByActiveQueryPart", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.FilterSQLByActiveQueryPart;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("FilterSQLByActiveQueryPart", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.FilterSQLByActiveQueryPart = value;
			}
		}
		[DispId(304)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual string ActiveQueryPartSQL
		{
			// ActiveQueryPartSQL is read-write. The OnActiveQueryPartSQLChanged event further down
			// is not raised by this setter; it is raised only through its RaiseOn method.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ActiveQueryPartSQL", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ActiveQueryPartSQL;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ActiveQueryPartSQL", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ActiveQueryPartSQL = value;
			}
		}
		[DispId(305)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool DynamicIndents
		{
			// DynamicIndents and DynamicRightMargin are separate bools forwarded unchanged.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("DynamicIndents", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.DynamicIndents;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("DynamicIndents", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.DynamicIndents = value;
			}
		}
		[DispId(306)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool DynamicRightMargin
		{
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("DynamicRightMargin", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.DynamicRightMargin;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("DynamicRightMargin", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.DynamicRightMargin = value;
			}
		}
		[DispId(307)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		[ComAliasName("System.UInt32")]
		public virtual System.Drawing.Color SelectListAlternateRowColor
		{
			// SelectListAlternateRowColor uses the same OLE color conversion pair as the other
			// Color properties. It is independent of SelectListColor.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SelectListAlternateRowColor", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return AxHost.GetColorFromOleColor(ocx.SelectListAlternateRowColor);
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("SelectListAlternateRowColor", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.SelectListAlternateRowColor = AxHost.GetOleColorFromColor(value);
			}
		}
		[DispId(308)]
		[Browsable(false)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual Interop.ActiveQueryBuilderXControls.aqbxQueryTransformer QueryTransformer
		{
			// QueryTransformer is read-only and returns the control's aqbxQueryTransformer
			// reference without wrapping it.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("QueryTransformer", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.QueryTransformer;
			}
		}
		[DispId(309)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool ShowLinkedObjectsButton
		{
			// ShowLinkedObjectsButton is a bool forwarded in both directions, with no state kept
			// on this side.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ShowLinkedObjectsButton", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ShowLinkedObjectsButton;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("ShowLinkedObjectsButton", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ShowLinkedObjectsButton = value;
			}
		}
		[DispId(312)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual bool AsyncMetadataLoading
		{
			// AsyncMetadataLoading is a plain bool. CancelAsyncMetadataLoading and
			// RefreshMetadataAsync below are separate calls, and none of them reads this property
			// on the wrapper side.
			get
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("AsyncMetadataLoading", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.AsyncMetadataLoading;
			}
			set
			{
				if ((ocx == null))
				{
					throw new AxHost.InvalidActiveXStateException("AsyncMetadataLoading", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.AsyncMetadataLoading = value;
			}
		}
		/// <summary>
		/// Like every method here, this throws InvalidActiveXStateException when called before the
		/// control is attached.
		/// </summary>
		public virtual void CancelAsyncMetadataLoading()
		{
			if ((ocx == null))
			{
				throw new AxHost.InvalidActiveXStateException("CancelAsyncMetadataLoading", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			// The call goes straight to the control. The wrapper tracks no loading state, so
			// calling this when nothing is loading is not detected here.
			ocx.CancelAsyncMetadataLoading();
		}
		
		/// <summary>
		/// This returns as soon as the control's method returns, and the wrapper waits on nothing.
		/// RefreshMetadata further down is the other refresh entry point, under a different name.
		/// </summary>
		public virtual void RefreshMetadataAsync()
		{
			if ((ocx == null))
			{
				throw new AxHost.InvalidActiveXStateException("RefreshMetadataAsync", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.RefreshMetadataAsync();
		}
		
		/// <summary>
		/// Both XPath strings are passed to the control unchanged. This wrapper does no validation
		/// or null handling of its own.
		/// </summary>
		public virtual string GetPropertiesXMLByXPath(string aIncludeXPath, string aExcludeXPath)
		{
			if ((ocx == null))
			{
				throw new AxHost.InvalidActiveXStateException("GetPropertiesXMLByXPath", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			// The result is returned as received. A null or empty string from the control is not
			// replaced with anything else.
			string r = ocx.GetPropertiesXMLByXPath(aIncludeXPath, aExcludeXPath);
			return r;
		}
		
		/// <summary>
		/// The three flags are forwarded by position. Swapping aVisual and aSQLFormat at a call
		/// site changes what is requested without any compile error.
		/// </summary>
		public virtual string GetPropertiesXMLByTypes(bool aSystem, bool aVisual, bool aSQLFormat)
		{
			if ((ocx == null))
			{
				throw new AxHost.InvalidActiveXStateException("GetPropertiesXMLByTypes", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			string r = ocx.GetPropertiesXMLByTypes(aSystem, aVisual, aSQLFormat);
			return r;
		}
		
		/// <summary>
		/// The three flags are forwarded as given to choose which pages of the control's properties
		/// dialog are shown.
		/// </summary>
		public virtual void EditProperties2(string aCaption, bool aShowConnectionPage, bool aShowVisualPage, bool aShowSQLFormatPage)
		{
			if ((ocx == null))
			{
				throw new AxHost.InvalidActiveXStateException("EditProperties2", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.EditProperties2(aCaption, aShowConnectionPage, aShowVisualPage, aShowSQLFormatPage);
		}
		
		/// <summary>
		/// The control's bool is returned unchanged. The wrapper attaches no meaning of its own to
		/// true or false.
		/// </summary>
		public virtual bool EditMetadataFilter()
		{
			if ((ocx == null))
			{
				throw new AxHost.InvalidActiveXStateException("EditMetadataFilter", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			bool r = ocx.EditMetadataFilter();
			return r;
		}
		
		/// <summary>
		/// The object name is forwarded as a string. The wrapper does not check it against
		/// MetadataContainer or any other list before the call.
		/// </summary>
		public virtual void AddObjectToQuery(string aObjectName)
		{
			if ((ocx == null))
			{
				throw new AxHost.InvalidActiveXStateException("AddObjectToQuery", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.AddObjectToQuery(aObjectName);
		}
		
		/// <summary>
		/// The code page number is passed through unchecked, so 0 or a negative value reaches the
		/// control unchanged.
		/// </summary>
		public virtual void SetCodePage(int aCodePage)
		{
			if ((ocx == null))
			{
				throw new AxHost.InvalidActiveXStateException("SetCodePage", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.SetCodePage(aCodePage);
		}
		
		/// <summary>
		/// Clear forwards a single call. Nothing on the wrapper side is reset, because the wrapper
		/// holds no query state of its own.
		/// </summary>
		public virtual void Clear()
		{
			if ((ocx == null))
			{
				throw new AxHost.InvalidActiveXStateException("Clear", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.Clear();
		}
		
		/// <summary>
		/// The index is passed unchanged to the control. Valid values are bounded by what the
		/// control reports, and ParametersCount gives the count.
		/// </summary>
		public virtual Interop.ActiveQueryBuilderXControls.aqbxParameterInterface get_Parameter(int aIndex)
		{
			if ((ocx == null))
			{
				throw new AxHost.InvalidActiveXStateException("get_Parameter", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			// The returned aqbxParameterInterface is the control's own reference. It is handed
			// back without a null check.
			Interop.ActiveQueryBuilderXControls.aqbxParameterInterface r = ocx.get_Parameter(aIndex);
			return r;
		}
		
		/// <summary>
		/// The handle is forwarded as a 32-bit int. The caller converts its window handle to int
		/// before calling.
		/// </summary>
		public virtual bool EditConnectionString_Parent(int aParentHandle)
		{
			if ((ocx == null))
			{
				throw new AxHost.InvalidActiveXStateException("EditConnectionString_Parent", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			// The control's bool result is returned as is, in the same way as EditConnectionString
			// without a parent handle below.
			bool r = ocx.EditConnectionString_Parent(aParentHandle);
			return r;
		}
		
		/// <summary>
		/// EditProperties takes no arguments, whereas EditProperties2 above lets the caller pass a
		/// caption and choose the pages.
		/// </summary>
		public virtual void EditProperties()
		{
			if ((ocx == null))
			{
				throw new AxHost.InvalidActiveXStateException("EditProperties", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.EditProperties();
		}
		
		/// <summary>
		/// This overload passes no parent handle. Use EditConnectionString_Parent when a parent
		/// window must be given.
		/// </summary>
		public virtual bool EditConnectionString()
		{
			if ((ocx == null))
			{
				throw new AxHost.InvalidActiveXStateException("EditConnectionString", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			bool r = ocx.EditConnectionString();
			return r;
		}
		
		/// <summary>
		/// This method is reached both from code and from the delegate the constructor registers.
		/// In both paths the null check makes it throw until attachment.
		/// </summary>
		public virtual void AboutBox()
		{
			if ((ocx == null))
			{
				throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.AboutBox();
		}
		
		/// <summary>
		/// Connect and Disconnect below are plain forwarding calls. The wrapper keeps no flag, so
		/// Connected is the way to read the result.
		/// </summary>
		public virtual void Connect()
		{
			if ((ocx == null))
			{
				throw new AxHost.InvalidActiveXStateException("Connect", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.Connect();
		}
		
		public virtual void Disconnect()
		{
			if ((ocx == null))
			{
				throw new AxHost.InvalidActiveXStateException("Disconnect", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.Disconnect();
		}
		
		/// <summary>
		/// RefreshMetadata is the non-async counterpart of RefreshMetadataAsync. The wrapper adds
		/// no waiting or threading to either one.
		/// </summary>
		public virtual void RefreshMetadata()
		{
			if ((ocx == null))
			{
				throw new AxHost.InvalidActiveXStateException("RefreshMetadata", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.RefreshMetadata();
		}
		
		/// <summary>
		/// Each event keeps its delegate chain in a private field like this one. The matching
		/// RaiseOn method invokes that field.
		/// </summary>
		private System.EventHandler aEvents_OnActivateEvent;

		/// <summary>
		/// The add and remove accessors are Synchronized, so concurrent subscribe and unsubscribe
		/// calls on this instance are serialized. Raising the event takes no lock.
		/// </summary>
		public event System.EventHandler OnActivate
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				// Delegate.Combine with a null field returns value itself, so the first subscriber
				// needs no special case. Subscribing null leaves the field as it was.
				aEvents_OnActivateEvent = ((System.EventHandler)(System.Delegate.Combine(aEvents_OnActivateEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				// Delegate.Remove drops the last matching occurrence, so a handler added twice
				// must be removed twice. Removing a handler that was never added leaves the field
				// unchanged, and removing the only one sets the field back to null.
				aEvents_OnActivateEvent = ((System.EventHandler)(System.Delegate.Remove(aEvents_OnActivateEvent, value)));
			}
		}
		
		private System.EventHandler aEvents_OnClickEvent;

		/// <summary>
		/// OnClick uses the plain EventHandler shape, so handlers get a sender and an EventArgs
		/// carrying no data of their own.
		/// </summary>
		public event System.EventHandler OnClick
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnClickEvent = ((System.EventHandler)(System.Delegate.Combine(aEvents_OnClickEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnClickEvent = ((System.EventHandler)(System.Delegate.Remove(aEvents_OnClickEvent, value)));
			}
		}
		
		private System.EventHandler aEvents_OnCreateEvent;

		/// <summary>
		/// OnCreate and OnDestroy below are separate events with separate fields. A handler
		/// attached to one is not invoked for the other.
		/// </summary>
		public event System.EventHandler OnCreate
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnCreateEvent = ((System.EventHandler)(System.Delegate.Combine(aEvents_OnCreateEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnCreateEvent = ((System.EventHandler)(System.Delegate.Remove(aEvents_OnCreateEvent, value)));
			}
		}
		
		private System.EventHandler aEvents_OnDblClickEvent;

		public event System.EventHandler OnDblClick
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnDblClickEvent = ((System.EventHandler)(System.Delegate.Combine(aEvents_OnDblClickEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnDblClickEvent = ((System.EventHandler)(System.Delegate.Remove(aEvents_OnDblClickEvent, value)));
			}
		}
		
		private System.EventHandler aEvents_OnDestroyEvent;

		public event System.EventHandler OnDestroy
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnDestroyEvent = ((System.EventHandler)(System.Delegate.Combine(aEvents_OnDestroyEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnDestroyEvent = ((System.EventHandler)(System.Delegate.Remove(aEvents_OnDestroyEvent, value)));
			}
		}
		
		private System.EventHandler aEvents_OnDeactivateEvent;

		/// <summary>
		/// OnDeactivate mirrors OnActivate. Each has its own field and its own RaiseOn method.
		/// </summary>
		public event System.EventHandler OnDeactivate
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnDeactivateEvent = ((System.EventHandler)(System.Delegate.Combine(aEvents_OnDeactivateEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnDeactivateEvent = ((System.EventHandler)(System.Delegate.Remove(aEvents_OnDeactivateEvent, value)));
			}
		}
		
		/// <summary>
		/// The key-press event uses a custom handler type. The event-args object it receives
		/// carries the control's event parameters.
		/// </summary>
		private IActiveQueryBuilderXEvents_OnKeyPressEventHandler aEvents_OnKeyPressEvent;

		/// <summary>
		/// Handlers subscribe with the custom delegate type. A plain EventHandler cannot be
		/// attached here without being wrapped.
		/// </summary>
		public event IActiveQueryBuilderXEvents_OnKeyPressEventHandler OnKeyPress
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnKeyPressEvent = ((IActiveQueryBuilderXEvents_OnKeyPressEventHandler)(System.Delegate.Combine(aEvents_OnKeyPressEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnKeyPressEvent = ((IActiveQueryBuilderXEvents_OnKeyPressEventHandler)(System.Delegate.Remove(aEvents_OnKeyPressEvent, value)));
			}
		}
		
		private System.EventHandler aEvents_OnPaintEvent;

		/// <summary>
		/// OnPaint is a plain EventHandler event. Its handlers receive no drawing surface through
		/// the arguments the delegate type carries.
		/// </summary>
		public event System.EventHandler OnPaint
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnPaintEvent = ((System.EventHandler)(System.Delegate.Combine(aEvents_OnPaintEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnPaintEvent = ((System.EventHandler)(System.Delegate.Remove(aEvents_OnPaintEvent, value)));
			}
		}
		
		private IActiveQueryBuilderXEvents_OnFilterTableEventHandler aEvents_OnFilterTableEvent;

		/// <summary>
		/// OnFilterTable, OnFilterView and OnFilterProcedure each have their own handler type and
		/// event-args type. A handler written for one does not compile against the others.
		/// </summary>
		public event IActiveQueryBuilderXEvents_OnFilterTableEventHandler OnFilterTable
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnFilterTableEvent = ((IActiveQueryBuilderXEvents_OnFilterTableEventHandler)(System.Delegate.Combine(aEvents_OnFilterTableEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnFilterTableEvent = ((IActiveQueryBuilderXEvents_OnFilterTableEventHandler)(System.Delegate.Remove(aEvents_OnFilterTableEvent, value)));
			}
		}
		
		private IActiveQueryBuilderXEvents_OnFilterViewEventHandler aEvents_OnFilterViewEvent;

		public event IActiveQueryBuilderXEvents_OnFilterViewEventHandler OnFilterView
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnFilterViewEvent = ((IActiveQueryBuilderXEvents_OnFilterViewEventHandler)(System.Delegate.Combine(aEvents_OnFilterViewEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnFilterViewEvent = ((IActiveQueryBuilderXEvents_OnFilterViewEventHandler)(System.Delegate.Remove(aEvents_OnFilterViewEvent, value)));
			}
		}
		
		private IActiveQueryBuilderXEvents_OnFilterProcedureEventHandler aEvents_OnFilterProcedureEvent;

		public event IActiveQueryBuilderXEvents_OnFilterProcedureEventHandler OnFilterProcedure
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnFilterProcedureEvent = ((IActiveQueryBuilderXEvents_OnFilterProcedureEventHandler)(System.Delegate.Combine(aEvents_OnFilterProcedureEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnFilterProcedureEvent = ((IActiveQueryBuilderXEvents_OnFilterProcedureEventHandler)(System.Delegate.Remove(aEvents_OnFilterProcedureEvent, value)));
			}
		}
		
		private System.EventHandler aEvents_OnSQLChangedEvent;

		/// <summary>
		/// OnSQLChanged carries no data. Handlers that need the new text read the SQL property,
		/// which throws if the control is not attached.
		/// </summary>
		public event System.EventHandler OnSQLChanged
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnSQLChangedEvent = ((System.EventHandler)(System.Delegate.Combine(aEvents_OnSQLChangedEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnSQLChangedEvent = ((System.EventHandler)(System.Delegate.Remove(aEvents_OnSQLChangedEvent, value)));
			}
		}
		
		private IActiveQueryBuilderXEvents_OnErrorEventHandler aEvents_OnErrorEvent;

		/// <summary>
		/// OnError has its own handler type. Without a subscriber, RaiseOnOnError does nothing, so
		/// nothing is reported anywhere on this side.
		/// </summary>
		public event IActiveQueryBuilderXEvents_OnErrorEventHandler OnError
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnErrorEvent = ((IActiveQueryBuilderXEvents_OnErrorEventHandler)(System.Delegate.Combine(aEvents_OnErrorEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnErrorEvent = ((IActiveQueryBuilderXEvents_OnErrorEventHandler)(System.Delegate.Remove(aEvents_OnErrorEvent, value)));
			}
		}
		
		private IActiveQueryBuilderXEvents_OnCustomExpressionBuilderEventHandler aEvents_OnCustomExpressionBuilderEvent;

		public event IActiveQueryBuilderXEvents_OnCustomExpressionBuilderEventHandler OnCustomExpressionBuilder
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnCustomExpressionBuilderEvent = ((IActiveQueryBuilderXEvents_OnCustomExpressionBuilderEventHandler)(System.Delegate.Combine(aEvents_OnCustomExpressionBuilderEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnCustomExpressionBuilderEvent = ((IActiveQueryBuilderXEvents_OnCustomExpressionBuilderEventHandler)(System.Delegate.Remove(aEvents_OnCustomExpressionBuilderEvent, value)));
			}
		}
		
		private IActiveQueryBuilderXEvents_OnBeforeAddDatasourceEventHandler aEvents_OnBeforeAddDatasourceEvent;

		/// <summary>
		/// The Before, After and BeforeDelete datasource events and their 2 variants are six
		/// separate events. Subscribing to one does not subscribe to any other.
		/// </summary>
		public event IActiveQueryBuilderXEvents_OnBeforeAddDatasourceEventHandler OnBeforeAddDatasource
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnBeforeAddDatasourceEvent = ((IActiveQueryBuilderXEvents_OnBeforeAddDatasourceEventHandler)(System.Delegate.Combine(aEvents_OnBeforeAddDatasourceEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnBeforeAddDatasourceEvent = ((IActiveQueryBuilderXEvents_OnBeforeAddDatasourceEventHandler)(System.Delegate.Remove(aEvents_OnBeforeAddDatasourceEvent, value)));
			}
		}
		
		private IActiveQueryBuilderXEvents_OnAfterAddDatasourceEventHandler aEvents_OnAfterAddDatasourceEvent;

		public event IActiveQueryBuilderXEvents_OnAfterAddDatasourceEventHandler OnAfterAddDatasource
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnAfterAddDatasourceEvent = ((IActiveQueryBuilderXEvents_OnAfterAddDatasourceEventHandler)(System.Delegate.Combine(aEvents_OnAfterAddDatasourceEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnAfterAddDatasourceEvent = ((IActiveQueryBuilderXEvents_OnAfterAddDatasourceEventHandler)(System.Delegate.Remove(aEvents_OnAfterAddDatasourceEvent, value)));
			}
		}
		
		private IActiveQueryBuilderXEvents_OnBeforeDeleteDatasourceEventHandler aEvents_OnBeforeDeleteDatasourceEvent;

		public event IActiveQueryBuilderXEvents_OnBeforeDeleteDatasourceEventHandler OnBeforeDeleteDatasource
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnBeforeDeleteDatasourceEvent = ((IActiveQueryBuilderXEvents_OnBeforeDeleteDatasourceEventHandler)(System.Delegate.Combine(aEvents_OnBeforeDeleteDatasourceEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnBeforeDeleteDatasourceEvent = ((IActiveQueryBuilderXEvents_OnBeforeDeleteDatasourceEventHandler)(System.Delegate.Remove(aEvents_OnBeforeDeleteDatasourceEvent, value)));
			}
		}
		
		private IActiveQueryBuilderXEvents_OnBeforeAddDatasource2EventHandler aEvents_OnBeforeAddDatasource2Event;

		/// <summary>
		/// OnBeforeAddDatasource2 uses its own handler type, distinct from OnBeforeAddDatasource,
		/// so handlers are not interchangeable between the two.
		/// </summary>
		public event IActiveQueryBuilderXEvents_OnBeforeAddDatasource2EventHandler OnBeforeAddDatasource2
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnBeforeAddDatasource2Event = ((IActiveQueryBuilderXEvents_OnBeforeAddDatasource2EventHandler)(System.Delegate.Combine(aEvents_OnBeforeAddDatasource2Event, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnBeforeAddDatasource2Event = ((IActiveQueryBuilderXEvents_OnBeforeAddDatasource2EventHandler)(System.Delegate.Remove(aEvents_OnBeforeAddDatasource2Event, value)));
			}
		}
		
		private IActiveQueryBuilderXEvents_OnAfterAddDatasource2EventHandler aEvents_OnAfterAddDatasource2Event;

		public event IActiveQueryBuilderXEvents_OnAfterAddDatasource2EventHandler OnAfterAddDatasource2
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnAfterAddDatasource2Event = ((IActiveQueryBuilderXEvents_OnAfterAddDatasource2EventHandler)(System.Delegate.Combine(aEvents_OnAfterAddDatasource2Event, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnAfterAddDatasource2Event = ((IActiveQueryBuilderXEvents_OnAfterAddDatasource2EventHandler)(System.Delegate.Remove(aEvents_OnAfterAddDatasource2Event, value)));
			}
		}
		
		private IActiveQueryBuilderXEvents_OnBeforeDeleteDatasource2EventHandler aEvents_OnBeforeDeleteDatasource2Event;

		public event IActiveQueryBuilderXEvents_OnBeforeDeleteDatasource2EventHandler OnBeforeDeleteDatasource2
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnBeforeDeleteDatasource2Event = ((IActiveQueryBuilderXEvents_OnBeforeDeleteDatasource2EventHandler)(System.Delegate.Combine(aEvents_OnBeforeDeleteDatasource2Event, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnBeforeDeleteDatasource2Event = ((IActiveQueryBuilderXEvents_OnBeforeDeleteDatasource2EventHandler)(System.Delegate.Remove(aEvents_OnBeforeDeleteDatasource2Event, value)));
			}
		}
		
		private IActiveQueryBuilderXEvents_OnObjectMetadataLoadingEventHandler aEvents_OnObjectMetadataLoadingEvent;

		/// <summary>
		/// OnObjectMetadataLoading and OnObjectMetadataLoaded are separate events with separate
		/// handler types. OnMetadataLoaded further down is a plain EventHandler event.
		/// </summary>
		public event IActiveQueryBuilderXEvents_OnObjectMetadataLoadingEventHandler OnObjectMetadataLoading
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnObjectMetadataLoadingEvent = ((IActiveQueryBuilderXEvents_OnObjectMetadataLoadingEventHandler)(System.Delegate.Combine(aEvents_OnObjectMetadataLoadingEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnObjectMetadataLoadingEvent = ((IActiveQueryBuilderXEvents_OnObjectMetadataLoadingEventHandler)(System.Delegate.Remove(aEvents_OnObjectMetadataLoadingEvent, value)));
			}
		}
		
		private IActiveQueryBuilderXEvents_OnObjectMetadataLoadedEventHandler aEvents_OnObjectMetadataLoadedEvent;

		public event IActiveQueryBuilderXEvents_OnObjectMetadataLoadedEventHandler OnObjectMetadataLoaded
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnObjectMetadataLoadedEvent = ((IActiveQueryBuilderXEvents_OnObjectMetadataLoadedEventHandler)(System.Delegate.Combine(aEvents_OnObjectMetadataLoadedEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnObjectMetadataLoadedEvent = ((IActiveQueryBuilderXEvents_OnObjectMetadataLoadedEventHandler)(System.Delegate.Remove(aEvents_OnObjectMetadataLoadedEvent, value)));
			}
		}
		
		private System.EventHandler aEvents_OnSleepEvent;

		/// <summary>
		/// OnSleep and OnWake carry no data. OnWakeQuery below has a custom handler type.
		/// </summary>
		public event System.EventHandler OnSleep
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnSleepEvent = ((System.EventHandler)(System.Delegate.Combine(aEvents_OnSleepEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnSleepEvent = ((System.EventHandler)(System.Delegate.Remove(aEvents_OnSleepEvent, value)));
			}
		}
		
		private System.EventHandler aEvents_OnWakeEvent;

		public event System.EventHandler OnWake
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnWakeEvent = ((System.EventHandler)(System.Delegate.Combine(aEvents_OnWakeEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnWakeEvent = ((System.EventHandler)(System.Delegate.Remove(aEvents_OnWakeEvent, value)));
			}
		}
		
		private IActiveQueryBuilderXEvents_OnWakeQueryEventHandler aEvents_OnWakeQueryEvent;

		public event IActiveQueryBuilderXEvents_OnWakeQueryEventHandler OnWakeQuery
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnWakeQueryEvent = ((IActiveQueryBuilderXEvents_OnWakeQueryEventHandler)(System.Delegate.Combine(aEvents_OnWakeQueryEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnWakeQueryEvent = ((IActiveQueryBuilderXEvents_OnWakeQueryEventHandler)(System.Delegate.Remove(aEvents_OnWakeQueryEvent, value)));
			}
		}
		
		private IActiveQueryBuilderXEvents_OnCustomizeDatasourceCaptionEventHandler aEvents_OnCustomizeDatasourceCaptionEvent;

		/// <summary>
		/// OnCustomizeDatasourceCaption uses a custom handler type. Its event-args object is passed
		/// to handlers unchanged by the matching RaiseOn method.
		/// </summary>
		public event IActiveQueryBuilderXEvents_OnCustomizeDatasourceCaptionEventHandler OnCustomizeDatasourceCaption
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnCustomizeDatasourceCaptionEvent = ((IActiveQueryBuilderXEvents_OnCustomizeDatasourceCaptionEventHandler)(System.Delegate.Combine(aEvents_OnCustomizeDatasourceCaptionEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnCustomizeDatasourceCaptionEvent = ((IActiveQueryBuilderXEvents_OnCustomizeDatasourceCaptionEventHandler)(System.Delegate.Remove(aEvents_OnCustomizeDatasourceCaptionEvent, value)));
			}
		}
		
		private System.EventHandler aEvents_OnActiveQueryPartSQLChangedEvent;

		public event System.EventHandler OnActiveQueryPartSQLChanged
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnActiveQueryPartSQLChangedEvent = ((System.EventHandler)(System.Delegate.Combine(aEvents_OnActiveQueryPartSQLChangedEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnActiveQueryPartSQLChangedEvent = ((System.EventHandler)(System.Delegate.Remove(aEvents_OnActiveQueryPartSQLChangedEvent, value)));
			}
		}
		
		private System.EventHandler aEvents_OnMetadataLoadedEvent;

		/// <summary>
		/// OnMetadataLoaded is the last event. Like the others, the add and remove accessors are
		/// synchronized while raising it takes no lock.
		/// </summary>
		public event System.EventHandler OnMetadataLoaded
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				aEvents_OnMetadataLoadedEvent = ((System.EventHandler)(System.Delegate.Combine(aEvents_OnMetadataLoadedEvent, value)));
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				aEvents_OnMetadataLoadedEvent = ((System.EventHandler)(System.Delegate.Remove(aEvents_OnMetadataLoadedEvent, value)));
			}
		}
		
		/// <summary>
		/// The sink connects this wrapper's event multicaster to the control's
		/// IActiveQueryBuilderXEvents connection point. Any exception is swallowed. If connecting
		/// fails, cookie stays null and no control events reach the public events; nothing is
		/// reported.
		/// </summary>
		protected override void CreateSink()
		{
			// Both assignments sit in one try block. If the cookie constructor throws,
			// eventMulticaster is already set while cookie is still null.
			try
			{
				// The multicaster must exist before the connection point cookie is created,
				// because the cookie registers it as the sink object.
				eventMulticaster = new AxActiveQueryBuilderXEventMulticaster(this);
				// ocx is passed as the event source, so this step relies on AttachInterfaces
				// having set it first. The interface type selects which of the control's
				// connection points the multicaster is attached to.
				cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(Interop.ActiveQueryBuilderXControls.IActiveQueryBuilderXEvents));
			}
			catch (System.Exception )
			{
			}
		}
		
		/// <summary>
		/// Disconnect stops the control's events from reaching the multicaster. If CreateSink
		/// failed, cookie is null, and the resulting exception is absorbed by the catch.
		/// </summary>
		protected override void DetachSink()
		{
			try
			{
				// cookie is not cleared after Disconnect, so a second DetachSink calls Disconnect
				// on the same cookie again.
				cookie.Disconnect();
			}
			catch (System.Exception )
			{
			}
		}
		
		/// <summary>
		/// GetOcx returns the underlying COM object. If the cast to IActiveQueryBuilderX fails, the
		/// exception is swallowed and ocx stays null, so every later member call throws
		/// InvalidActiveXStateException.
		/// </summary>
		protected override void AttachInterfaces()
		{
			try
			{
				// Casting a COM object to an interface it does not support throws
				// InvalidCastException, which the catch absorbs. If GetOcx returns null, the cast
				// yields null without throwing.
				ocx = ((Interop.ActiveQueryBuilderXControls.IActiveQueryBuilderX)(GetOcx()));
			}
			catch (System.Exception )
			{
			}
		}
		
		/// <summary>
		/// This is internal so that only code in this assembly can raise the event. Nothing happens
		/// when no handler is subscribed.
		/// </summary>
		internal void RaiseOnOnActivate(object sender, System.EventArgs e)
		{
			if ((aEvents_OnActivateEvent != null))
			{
				aEvents_OnActivateEvent(sender, e);
			}
		}
		
		/// <summary>
		/// Each RaiseOn method passes sender and e through unchanged. The wrapper does not put
		/// itself in as the sender.
		/// </summary>
		internal void RaiseOnOnClick(object sender, System.EventArgs e)
		{
			if ((aEvents_OnClickEvent != null))
			{
				// Handlers run in subscription order. An exception thrown by one stops the
				// remaining handlers and propagates to whoever called this method.
				aEvents_OnClickEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnCreate(object sender, System.EventArgs e)
		{
			if ((aEvents_OnCreateEvent != null))
			{
				// The field is read fresh on each call, so a handler subscribed before this call
				// is included and one removed before it is not.
				aEvents_OnCreateEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnDblClick(object sender, System.EventArgs e)
		{
			if ((aEvents_OnDblClickEvent != null))
			{
				aEvents_OnDblClickEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnDestroy(object sender, System.EventArgs e)
		{
			if ((aEvents_OnDestroyEvent != null))
			{
				aEvents_OnDestroyEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnDeactivate(object sender, System.EventArgs e)
		{
			if ((aEvents_OnDeactivateEvent != null))
			{
				aEvents_OnDeactivateEvent(sender, e);
			}
		}
		
		/// <summary>
		/// The event-args object is passed through unchanged, so any fields a handler sets are
		/// visible to the code that raised the event once this returns.
		/// </summary>
		internal void RaiseOnOnKeyPress(object sender, IActiveQueryBuilderXEvents_OnKeyPressEvent e)
		{
			if ((aEvents_OnKeyPressEvent != null))
			{
				aEvents_OnKeyPressEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnPaint(object sender, System.EventArgs e)
		{
			if ((aEvents_OnPaintEvent != null))
			{
				// OnPaint handlers receive exactly the EventArgs given to this method. Nothing
				// here paints or invalidates the wrapper.
				aEvents_OnPaintEvent(sender, e);
			}
		}
		
		/// <summary>
		/// Handlers receive the control's event-args object directly. Anything a handler changes in
		/// it is seen by the caller after this returns.
		/// </summary>
		internal void RaiseOnOnFilterTable(object sender, IActiveQueryBuilderXEvents_OnFilterTableEvent e)
		{
			if ((aEvents_OnFilterTableEvent != null))
			{
				aEvents_OnFilterTableEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnFilterView(object sender, IActiveQueryBuilderXEvents_OnFilterViewEvent e)
		{
			if ((aEvents_OnFilterViewEvent != null))
			{
				aEvents_OnFilterViewEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnFilterProcedure(object sender, IActiveQueryBuilderXEvents_OnFilterProcedureEvent e)
		{
			if ((aEvents_OnFilterProcedureEvent != null))
			{
				aEvents_OnFilterProcedureEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnSQLChanged(object sender, System.EventArgs e)
		{
			if ((aEvents_OnSQLChangedEvent != null))
			{
				// A null field means no subscribers, and then the call is a no-op rather than an
				// error.
				aEvents_OnSQLChangedEvent(sender, e);
			}
		}
		
		/// <summary>
		/// Errors are reported only to subscribers. With no handler attached, this method does
		/// nothing.
		/// </summary>
		internal void RaiseOnOnError(object sender, IActiveQueryBuilderXEvents_OnErrorEvent e)
		{
			if ((aEvents_OnErrorEvent != null))
			{
				aEvents_OnErrorEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnCustomExpressionBuilder(object sender, IActiveQueryBuilderXEvents_OnCustomExpressionBuilderEvent e)
		{
			if ((aEvents_OnCustomExpressionBuilderEvent != null))
			{
				// The custom event-args object goes to every subscribed handler in turn, so a
				// later handler sees any change an earlier handler made to it.
				aEvents_OnCustomExpressionBuilderEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnBeforeAddDatasource(object sender, IActiveQueryBuilderXEvents_OnBeforeAddDatasourceEvent e)
		{
			if ((aEvents_OnBeforeAddDatasourceEvent != null))
			{
				// The Before and After datasource RaiseOn methods are independent. Raising one
				// does not raise the other.
				aEvents_OnBeforeAddDatasourceEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnAfterAddDatasource(object sender, IActiveQueryBuilderXEvents_OnAfterAddDatasourceEvent e)
		{
			if ((aEvents_OnAfterAddDatasourceEvent != null))
			{
				aEvents_OnAfterAddDatasourceEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnBeforeDeleteDatasource(object sender, IActiveQueryBuilderXEvents_OnBeforeDeleteDatasourceEvent e)
		{
			if ((aEvents_OnBeforeDeleteDatasourceEvent != null))
			{
				aEvents_OnBeforeDeleteDatasourceEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnBeforeAddDatasource2(object sender, IActiveQueryBuilderXEvents_OnBeforeAddDatasource2Event e)
		{
			if ((aEvents_OnBeforeAddDatasource2Event != null))
			{
				aEvents_OnBeforeAddDatasource2Event(sender, e);
			}
		}
		
		internal void RaiseOnOnAfterAddDatasource2(object sender, IActiveQueryBuilderXEvents_OnAfterAddDatasource2Event e)
		{
			if ((aEvents_OnAfterAddDatasource2Event != null))
			{
				aEvents_OnAfterAddDatasource2Event(sender, e);
			}
		}
		
		internal void RaiseOnOnBeforeDeleteDatasource2(object sender, IActiveQueryBuilderXEvents_OnBeforeDeleteDatasource2Event e)
		{
			if ((aEvents_OnBeforeDeleteDatasource2Event != null))
			{
				aEvents_OnBeforeDeleteDatasource2Event(sender, e);
			}
		}
		
		internal void RaiseOnOnObjectMetadataLoading(object sender, IActiveQueryBuilderXEvents_OnObjectMetadataLoadingEvent e)
		{
			if ((aEvents_OnObjectMetadataLoadingEvent != null))
			{
				aEvents_OnObjectMetadataLoadingEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnObjectMetadataLoaded(object sender, IActiveQueryBuilderXEvents_OnObjectMetadataLoadedEvent e)
		{
			if ((aEvents_OnObjectMetadataLoadedEvent != null))
			{
				aEvents_OnObjectMetadataLoadedEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnSleep(object sender, System.EventArgs e)
		{
			if ((aEvents_OnSleepEvent != null))
			{
				// OnSleep, OnWake and OnWakeQuery are raised only through these methods. The
				// wrapper does not raise them itself from SleepMode or AllowSleepMode.
				aEvents_OnSleepEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnWake(object sender, System.EventArgs e)
		{
			if ((aEvents_OnWakeEvent != null))
			{
				aEvents_OnWakeEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnWakeQuery(object sender, IActiveQueryBuilderXEvents_OnWakeQueryEvent e)
		{
			if ((aEvents_OnWakeQueryEvent != null))
			{
				// As with the other custom-args events, the event-args object is shared across
				// handlers and comes back to the caller carrying any changes.
				aEvents_OnWakeQueryEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnCustomizeDatasourceCaption(object sender, IActiveQueryBuilderXEvents_OnCustomizeDatasourceCaptionEvent e)
		{
			if ((aEvents_OnCustomizeDatasourceCaptionEvent != null))
			{
				aEvents_OnCustomizeDatasourceCaptionEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnActiveQueryPartSQLChanged(object sender, System.EventArgs e)
		{
			if ((aEvents_OnActiveQueryPartSQLChangedEvent != null))
			{
				aEvents_OnActiveQueryPartSQLChangedEvent(sender, e);
			}
		}
		
		internal void RaiseOnOnMetadataLoaded(object sender, System.EventArgs e)
		{
			if ((aEvents_OnMetadataLoadedEvent != null))
			{
				// This is the last RaiseOn method. Like the others, it adds no locking, logging or
				// error handling around the handler calls.
				aEvents_OnMetadataLoadedEvent(sender, e);
			}
		}
	}
}
