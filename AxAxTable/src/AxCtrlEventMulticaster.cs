/*
 * Receives the table's event callbacks through the AxTable._ITableEvents interface and forwards
 * each one to the owning AxCtrl. Each callback wraps its arguments in a matching event object and
 * hands it, with the parent as sender, to the parent's Raise method. ExecuteCommand alone returns
 * data: its cancel flag travels into the event object and back out after handlers run.
 */
namespace AxAxTable {
    /// <summary>
    /// With no class interface generated, COM callers reach this class only through the event
    /// interface it implements.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class AxCtrlEventMulticaster : AxTable._ITableEvents
    {
        /// <summary>
        /// The control that raises every forwarded event and also acts as its sender.
        /// </summary>
        private AxCtrl parent;
    
        public AxCtrlEventMulticaster(AxCtrl parent)
        {
            this.parent = parent;
        }
    
        virtual public void CommandExecuted(string eventType, string commandClass, string commandName, AxTable.IAttributeBase pAttribute)
        {
            _ITableEvents_CommandExecutedEvent e = new _ITableEvents_CommandExecutedEvent(eventType, commandClass, commandName, pAttribute);
            this.parent.RaiseOnCommandExecuted(this.parent, e);
        }
    
        virtual public void ReportMessage(AxTable.IError pError)
        {
            _ITableEvents_ReportMessageEvent e = new _ITableEvents_ReportMessageEvent(pError);
            this.parent.RaiseOnReportMessage(this.parent, e);
        }
    
        virtual public void KeyDown(AxTable.IIZKeyEvent pKeyEvent)
        {
            _ITableEvents_KeyDownEvent e = new _ITableEvents_KeyDownEvent(pKeyEvent);
            this.parent.RaiseOnKeyDownEvent(this.parent, e);
        }
    
        virtual public void KeyPress(AxTable.IIZKeyPressEvent pKeyPressEvent)
        {
            _ITableEvents_KeyPressEvent e = new _ITableEvents_KeyPressEvent(pKeyPressEvent);
            this.parent.RaiseOnKeyPressEvent(this.parent, e);
        }
    
        virtual public void KeyUp(AxTable.IIZKeyEvent pKeyEvent)
        {
            _ITableEvents_KeyUpEvent e = new _ITableEvents_KeyUpEvent(pKeyEvent);
            this.parent.RaiseOnKeyUpEvent(this.parent, e);
        }
    
        virtual public void ExecuteCommand(string eventType, string commandClass, string commandName, AxTable.IAttributeBase pAttribute, ref bool pbCanceled)
        {
            _ITableEvents_ExecuteCommandEvent e = new _ITableEvents_ExecuteCommandEvent(eventType, commandClass, commandName, pAttribute, pbCanceled);
            this.parent.RaiseOnExecuteCommand(this.parent, e);
            // Writing the flag back through the ref parameter lets a handler that set pbCanceled
            // cancel the command.
            pbCanceled = e.pbCanceled;
        }
    
    }
}
