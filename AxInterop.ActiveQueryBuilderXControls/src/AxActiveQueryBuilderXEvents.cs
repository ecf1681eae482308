namespace AxInterop.ActiveQueryBuilderXControls
{
	/// <summary>
	/// The sink that CreateSink connects to the control's IActiveQueryBuilderXEvents. Each call is raised as the
	/// wrapper's event with the wrapper as sender; ref parameters get back what a handler set in the event object.
	/// </summary>
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class AxActiveQueryBuilderXEventMulticaster : Interop.ActiveQueryBuilderXControls.IActiveQueryBuilderXEvents
	{
		private AxActiveQueryBuilderX parent;

		public AxActiveQueryBuilderXEventMulticaster(AxActiveQueryBuilderX parent)
		{
			this.parent = parent;
		}

		public virtual void OnActivate() { this.parent.RaiseOnOnActivate(this.parent, new System.EventArgs()); }
		public virtual void OnClick() { this.parent.RaiseOnOnClick(this.parent, new System.EventArgs()); }
		public virtual void OnCreate() { this.parent.RaiseOnOnCreate(this.parent, new System.EventArgs()); }
		public virtual void OnDblClick() { this.parent.RaiseOnOnDblClick(this.parent, new System.EventArgs()); }
		public virtual void OnDestroy() { this.parent.RaiseOnOnDestroy(this.parent, new System.EventArgs()); }
		public virtual void OnDeactivate() { this.parent.RaiseOnOnDeactivate(this.parent, new System.EventArgs()); }
		public virtual void OnKeyPress(ref short keyAscii)
		{
			IActiveQueryBuilderXEvents_OnKeyPressEvent e = new IActiveQueryBuilderXEvents_OnKeyPressEvent(keyAscii);
			this.parent.RaiseOnOnKeyPress(this.parent, e);
			keyAscii = e.keyAscii;
		}
		public virtual void OnPaint() { this.parent.RaiseOnOnPaint(this.parent, new System.EventArgs()); }
		public virtual void OnFilterTable(string name, ref bool accept)
		{
			IActiveQueryBuilderXEvents_OnFilterTableEvent e = new IActiveQueryBuilderXEvents_OnFilterTableEvent(name, accept);
			this.parent.RaiseOnOnFilterTable(this.parent, e);
			accept = e.accept;
		}
		public virtual void OnFilterView(string name, ref bool accept)
		{
			IActiveQueryBuilderXEvents_OnFilterViewEvent e = new IActiveQueryBuilderXEvents_OnFilterViewEvent(name, accept);
			this.parent.RaiseOnOnFilterView(this.parent, e);
			accept = e.accept;
		}
		public virtual void OnFilterProcedure(string name, ref bool accept)
		{
			IActiveQueryBuilderXEvents_OnFilterProcedureEvent e = new IActiveQueryBuilderXEvents_OnFilterProcedureEvent(name, accept);
			this.parent.RaiseOnOnFilterProcedure(this.parent, e);
			accept = e.accept;
		}
		public virtual void OnSQLChanged() { this.parent.RaiseOnOnSQLChanged(this.parent, new System.EventArgs()); }
		public virtual void OnError(string message)
		{
			IActiveQueryBuilderXEvents_OnErrorEvent e = new IActiveQueryBuilderXEvents_OnErrorEvent(message);
			this.parent.RaiseOnOnError(this.parent, e);
		}
		public virtual void OnCustomExpressionBuilder(ref string expression)
		{
			IActiveQueryBuilderXEvents_OnCustomExpressionBuilderEvent e = new IActiveQueryBuilderXEvents_OnCustomExpressionBuilderEvent(expression);
			this.parent.RaiseOnOnCustomExpressionBuilder(this.parent, e);
			expression = e.expression;
		}
		public virtual void OnBeforeAddDatasource(string name, ref bool abort)
		{
			IActiveQueryBuilderXEvents_OnBeforeAddDatasourceEvent e = new IActiveQueryBuilderXEvents_OnBeforeAddDatasourceEvent(name, abort);
			this.parent.RaiseOnOnBeforeAddDatasource(this.parent, e);
			abort = e.abort;
		}
		public virtual void OnAfterAddDatasource(string name)
		{
			IActiveQueryBuilderXEvents_OnAfterAddDatasourceEvent e = new IActiveQueryBuilderXEvents_OnAfterAddDatasourceEvent(name);
			this.parent.RaiseOnOnAfterAddDatasource(this.parent, e);
		}
		public virtual void OnBeforeDeleteDatasource(string name, ref bool abort)
		{
			IActiveQueryBuilderXEvents_OnBeforeDeleteDatasourceEvent e = new IActiveQueryBuilderXEvents_OnBeforeDeleteDatasourceEvent(name, abort);
			this.parent.RaiseOnOnBeforeDeleteDatasource(this.parent, e);
			abort = e.abort;
		}
		public virtual void OnBeforeAddDatasource2(string name, ref bool abort)
		{
			IActiveQueryBuilderXEvents_OnBeforeAddDatasource2Event e = new IActiveQueryBuilderXEvents_OnBeforeAddDatasource2Event(name, abort);
			this.parent.RaiseOnOnBeforeAddDatasource2(this.parent, e);
			abort = e.abort;
		}
		public virtual void OnAfterAddDatasource2(string name)
		{
			IActiveQueryBuilderXEvents_OnAfterAddDatasource2Event e = new IActiveQueryBuilderXEvents_OnAfterAddDatasource2Event(name);
			this.parent.RaiseOnOnAfterAddDatasource2(this.parent, e);
		}
		public virtual void OnBeforeDeleteDatasource2(string name, ref bool abort)
		{
			IActiveQueryBuilderXEvents_OnBeforeDeleteDatasource2Event e = new IActiveQueryBuilderXEvents_OnBeforeDeleteDatasource2Event(name, abort);
			this.parent.RaiseOnOnBeforeDeleteDatasource2(this.parent, e);
			abort = e.abort;
		}
		public virtual void OnObjectMetadataLoading(string name, ref bool abort)
		{
			IActiveQueryBuilderXEvents_OnObjectMetadataLoadingEvent e = new IActiveQueryBuilderXEvents_OnObjectMetadataLoadingEvent(name, abort);
			this.parent.RaiseOnOnObjectMetadataLoading(this.parent, e);
			abort = e.abort;
		}
		public virtual void OnObjectMetadataLoaded(string name)
		{
			IActiveQueryBuilderXEvents_OnObjectMetadataLoadedEvent e = new IActiveQueryBuilderXEvents_OnObjectMetadataLoadedEvent(name);
			this.parent.RaiseOnOnObjectMetadataLoaded(this.parent, e);
		}
		public virtual void OnSleep() { this.parent.RaiseOnOnSleep(this.parent, new System.EventArgs()); }
		public virtual void OnWake() { this.parent.RaiseOnOnWake(this.parent, new System.EventArgs()); }
		public virtual void OnWakeQuery(ref bool wake)
		{
			IActiveQueryBuilderXEvents_OnWakeQueryEvent e = new IActiveQueryBuilderXEvents_OnWakeQueryEvent(wake);
			this.parent.RaiseOnOnWakeQuery(this.parent, e);
			wake = e.wake;
		}
		public virtual void OnCustomizeDatasourceCaption(string name, ref string caption)
		{
			IActiveQueryBuilderXEvents_OnCustomizeDatasourceCaptionEvent e = new IActiveQueryBuilderXEvents_OnCustomizeDatasourceCaptionEvent(name, caption);
			this.parent.RaiseOnOnCustomizeDatasourceCaption(this.parent, e);
			caption = e.caption;
		}
		public virtual void OnActiveQueryPartSQLChanged() { this.parent.RaiseOnOnActiveQueryPartSQLChanged(this.parent, new System.EventArgs()); }
		public virtual void OnMetadataLoaded() { this.parent.RaiseOnOnMetadataLoaded(this.parent, new System.EventArgs()); }
	}

	public delegate void IActiveQueryBuilderXEvents_OnKeyPressEventHandler(object sender, IActiveQueryBuilderXEvents_OnKeyPressEvent e);
	public class IActiveQueryBuilderXEvents_OnKeyPressEvent
	{
		public short keyAscii;
		public IActiveQueryBuilderXEvents_OnKeyPressEvent(short keyAscii) { this.keyAscii = keyAscii; }
	}

	public delegate void IActiveQueryBuilderXEvents_OnFilterTableEventHandler(object sender, IActiveQueryBuilderXEvents_OnFilterTableEvent e);
	public class IActiveQueryBuilderXEvents_OnFilterTableEvent
	{
		public string name; public bool accept;
		public IActiveQueryBuilderXEvents_OnFilterTableEvent(string name, bool accept) { this.name = name; this.accept = accept; }
	}

	public delegate void IActiveQueryBuilderXEvents_OnFilterViewEventHandler(object sender, IActiveQueryBuilderXEvents_OnFilterViewEvent e);
	public class IActiveQueryBuilderXEvents_OnFilterViewEvent
	{
		public string name; public bool accept;
		public IActiveQueryBuilderXEvents_OnFilterViewEvent(string name, bool accept) { this.name = name; this.accept = accept; }
	}

	public delegate void IActiveQueryBuilderXEvents_OnFilterProcedureEventHandler(object sender, IActiveQueryBuilderXEvents_OnFilterProcedureEvent e);
	public class IActiveQueryBuilderXEvents_OnFilterProcedureEvent
	{
		public string name; public bool accept;
		public IActiveQueryBuilderXEvents_OnFilterProcedureEvent(string name, bool accept) { this.name = name; this.accept = accept; }
	}

	public delegate void IActiveQueryBuilderXEvents_OnErrorEventHandler(object sender, IActiveQueryBuilderXEvents_OnErrorEvent e);
	public class IActiveQueryBuilderXEvents_OnErrorEvent
	{
		public string message;
		public IActiveQueryBuilderXEvents_OnErrorEvent(string message) { this.message = message; }
	}

	public delegate void IActiveQueryBuilderXEvents_OnCustomExpressionBuilderEventHandler(object sender, IActiveQueryBuilderXEvents_OnCustomExpressionBuilderEvent e);
	public class IActiveQueryBuilderXEvents_OnCustomExpressionBuilderEvent
	{
		public string expression;
		public IActiveQueryBuilderXEvents_OnCustomExpressionBuilderEvent(string expression) { this.expression = expression; }
	}

	public delegate void IActiveQueryBuilderXEvents_OnBeforeAddDatasourceEventHandler(object sender, IActiveQueryBuilderXEvents_OnBeforeAddDatasourceEvent e);
	public class IActiveQueryBuilderXEvents_OnBeforeAddDatasourceEvent
	{
		public string name; public bool abort;
		public IActiveQueryBuilderXEvents_OnBeforeAddDatasourceEvent(string name, bool abort) { this.name = name; this.abort = abort; }
	}

	public delegate void IActiveQueryBuilderXEvents_OnAfterAddDatasourceEventHandler(object sender, IActiveQueryBuilderXEvents_OnAfterAddDatasourceEvent e);
	public class IActiveQueryBuilderXEvents_OnAfterAddDatasourceEvent
	{
		public string name;
		public IActiveQueryBuilderXEvents_OnAfterAddDatasourceEvent(string name) { this.name = name; }
	}

	public delegate void IActiveQueryBuilderXEvents_OnBeforeDeleteDatasourceEventHandler(object sender, IActiveQueryBuilderXEvents_OnBeforeDeleteDatasourceEvent e);
	public class IActiveQueryBuilderXEvents_OnBeforeDeleteDatasourceEvent
	{
		public string name; public bool abort;
		public IActiveQueryBuilderXEvents_OnBeforeDeleteDatasourceEvent(string name, bool abort) { this.name = name; this.abort = abort; }
	}

	public delegate void IActiveQueryBuilderXEvents_OnBeforeAddDatasource2EventHandler(object sender, IActiveQueryBuilderXEvents_OnBeforeAddDatasource2Event e);
	public class IActiveQueryBuilderXEvents_OnBeforeAddDatasource2Event
	{
		public string name; public bool abort;
		public IActiveQueryBuilderXEvents_OnBeforeAddDatasource2Event(string name, bool abort) { this.name = name; this.abort = abort; }
	}

	public delegate void IActiveQueryBuilderXEvents_OnAfterAddDatasource2EventHandler(object sender, IActiveQueryBuilderXEvents_OnAfterAddDatasource2Event e);
	public class IActiveQueryBuilderXEvents_OnAfterAddDatasource2Event
	{
		public string name;
		public IActiveQueryBuilderXEvents_OnAfterAddDatasource2Event(string name) { this.name = name; }
	}

	public delegate void IActiveQueryBuilderXEvents_OnBeforeDeleteDatasource2EventHandler(object sender, IActiveQueryBuilderXEvents_OnBeforeDeleteDatasource2Event e);
	public class IActiveQueryBuilderXEvents_OnBeforeDeleteDatasource2Event
	{
		public string name; public bool abort;
		public IActiveQueryBuilderXEvents_OnBeforeDeleteDatasource2Event(string name, bool abort) { this.name = name; this.abort = abort; }
	}

	public delegate void IActiveQueryBuilderXEvents_OnObjectMetadataLoadingEventHandler(object sender, IActiveQueryBuilderXEvents_OnObjectMetadataLoadingEvent e);
	public class IActiveQueryBuilderXEvents_OnObjectMetadataLoadingEvent
	{
		public string name; public bool abort;
		public IActiveQueryBuilderXEvents_OnObjectMetadataLoadingEvent(string name, bool abort) { this.name = name; this.abort = abort; }
	}

	public delegate void IActiveQueryBuilderXEvents_OnObjectMetadataLoadedEventHandler(object sender, IActiveQueryBuilderXEvents_OnObjectMetadataLoadedEvent e);
	public class IActiveQueryBuilderXEvents_OnObjectMetadataLoadedEvent
	{
		public string name;
		public IActiveQueryBuilderXEvents_OnObjectMetadataLoadedEvent(string name) { this.name = name; }
	}

	public delegate void IActiveQueryBuilderXEvents_OnWakeQueryEventHandler(object sender, IActiveQueryBuilderXEvents_OnWakeQueryEvent e);
	public class IActiveQueryBuilderXEvents_OnWakeQueryEvent
	{
		public bool wake;
		public IActiveQueryBuilderXEvents_OnWakeQueryEvent(bool wake) { this.wake = wake; }
	}

	public delegate void IActiveQueryBuilderXEvents_OnCustomizeDatasourceCaptionEventHandler(object sender, IActiveQueryBuilderXEvents_OnCustomizeDatasourceCaptionEvent e);
	public class IActiveQueryBuilderXEvents_OnCustomizeDatasourceCaptionEvent
	{
		public string name; public string caption;
		public IActiveQueryBuilderXEvents_OnCustomizeDatasourceCaptionEvent(string name, string caption) { this.name = name; this.caption = caption; }
	}
}
