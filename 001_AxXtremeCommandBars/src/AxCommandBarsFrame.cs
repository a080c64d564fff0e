/*
 * Hosts a COM command-bars frame control inside Windows Forms by deriving from AxHost. The base
 * constructor receives a class id, and the host creates the control from it. AttachInterfaces then
 * casts the created control to _DCommandBarsFrame and stores it in ocx, and CreateSink connects an
 * event multicaster to the control's _DCommandBarsFrameEvents connection point. Every method and
 * property forwards to ocx only after checking that it is set; if it is not, the member throws
 * AxHost.InvalidActiveXStateException, so nothing works before the control exists. Events travel
 * the other way: synchronized add/remove accessors keep subscribers in private delegate fields,
 * and the internal RaiseOn methods invoke those fields.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using XtremeCommandBars;

namespace AxXtremeCommandBars
{
	/// <summary>
	/// DefaultEvent makes Execute the event that a designer wires up by default. DefaultProperty
	/// names Item, which is the indexer further down. DesignTimeVisible lets the control appear on
	/// a design surface. The Clsid attribute repeats the class id that the constructor passes to
	/// AxHost.
	/// </summary>
	[DefaultEvent("Execute"), DefaultProperty("Item"), AxHost.Clsid("{df4a0030-148b-45f5-9679-3e0dbbc92c13}"), DesignTimeVisible(true)]
	public class AxCommandBarsFrame : AxHost, System.Collections.IEnumerable
	{
		#region Auto-generated variables
		/// <summary>
		/// Holds the typed interface of the live control. It is null until AttachInterfaces
		/// succeeds, and every public member checks it before forwarding.
		/// </summary>
		private _DCommandBarsFrame ocx = null;
		/// <summary>
		/// Receives callbacks from the control's event interface. It is built in CreateSink with
		/// this instance, so it can reach the internal RaiseOn methods.
		/// </summary>
		private AxCommandBarsFrameEventMulticaster eventMulticaster = null;
		/// <summary>
		/// Keeps the connection-point registration made in CreateSink, so that DetachSink can later
		/// call Disconnect on the same connection.
		/// </summary>
		private ConnectionPointCookie cookie = null;
		#endregion
		
		/// <summary>
		/// The base constructor takes the class id as a bare string, and AxHost uses it to create
		/// the control when the handle is created. The constructor itself does not touch ocx.
		/// </summary>
		public AxCommandBarsFrame() : base("df4a0030-148b-45f5-9679-3e0dbbc92c13")
		{
			// Registers AboutBox with AxHost, so the host's about-box request runs the forwarding
			// method below. That method is still guarded by the ocx null check.
			SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
		}
		
		#region IEnumerable
		/// <summary>
		/// Makes the wrapper usable in foreach by handing back the control's own enumerator. This
		/// class does not buffer or copy any items itself.
		/// </summary>
		public virtual System.Collections.IEnumerator GetEnumerator()
		{
			// With no live control there is nothing to enumerate, so the method throws rather than
			// returning an empty enumerator.
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("GetEnumerator", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.GetEnumerator();
		}
		#endregion					

		#region Events  Section
		// Events
		private _DCommandBarsFrameEvents_ExecuteEventHandler ExecuteEvent;
		/// <summary>
		/// Each private field stores the combined handler list for the public event of the same
		/// name with Event appended. Because UpdateEvent already ends in Event, its field is
		/// UpdateEventEvent.
		/// </summary>
		private _DCommandBarsFrameEvents_UpdateEventHandler UpdateEventEvent;
		/// <summary>
		/// The matching public event is named ResizeEvent rather than Resize. That keeps it
		/// separate from the Resize event that AxHost inherits from Control.
		/// </summary>
		private System.EventHandler ResizeEventEvent;
		/// <summary>
		/// Fields with a _DCommandBarsFrameEvents_…EventHandler type carry an event-specific
		/// argument object. Fields typed System.EventHandler are raised with plain EventArgs.
		/// </summary>
		private _DCommandBarsFrameEvents_GetClientBordersWidthEventHandler GetClientBordersWidthEvent;
		private _DCommandBarsFrameEvents_ControlSelectedEventHandler ControlSelectedEvent;
		private _DCommandBarsFrameEvents_InitCommandsPopupEventHandler InitCommandsPopupEvent;
		private _DCommandBarsFrameEvents_ResizeClientEventHandler ResizeClientEvent;
		/// <summary>
		/// SpecialColorChanged uses the plain EventHandler signature, so handlers get no detail
		/// about which color changed.
		/// </summary>
		private System.EventHandler SpecialColorChangedEvent;
		private _DCommandBarsFrameEvents_RepositionAlignedControlsEventHandler RepositionAlignedControlsEvent;
		private _DCommandBarsFrameEvents_CustomizationEventHandler CustomizationEvent;
		private _DCommandBarsFrameEvents_ToolBarVisibleChangedEventHandler ToolBarVisibleChangedEvent;
		private _DCommandBarsFrameEvents_ControlRButtonUpEventHandler ControlRButtonUpEvent;
		private System.EventHandler CustomizationDoneEvent;
		private _DCommandBarsFrameEvents_CommandBarKeyDownEventHandler CommandBarKeyDownEvent;
		private _DCommandBarsFrameEvents_ToolBarContextMenuEventHandler ToolBarContextMenuEvent;
		private _DCommandBarsFrameEvents_TrackingModeChangedEventHandler TrackingModeChangedEvent;
		private _DCommandBarsFrameEvents_CustomizationResetToolBarEventHandler CustomizationResetToolBarEvent;
		private _DCommandBarsFrameEvents_CustomizationAddToolBarEventHandler CustomizationAddToolBarEvent;
		private _DCommandBarsFrameEvents_CustomizationDeleteToolBarEventHandler CustomizationDeleteToolBarEvent;
		private _DCommandBarsFrameEvents_ControlNotifyEventHandler ControlNotifyEvent;
		private _DCommandBarsFrameEvents_GetActiveDocumentIDEventHandler GetActiveDocumentIDEvent;
		private System.EventHandler CustomizationResetAllEvent;
		private _DCommandBarsFrameEvents_OLEStartDragEventHandler OLEStartDragEvent;
		private _DCommandBarsFrameEvents_OLECompleteDragEventHandler OLECompleteDragEvent;
		/// <summary>
		/// Backing list for ReCreated. Like the other EventHandler fields, it is raised with plain
		/// EventArgs by RaiseOnReCreated.
		/// </summary>
		private System.EventHandler ReCreatedEvent;


		
		/// <summary>
		/// Execute uses explicit accessors instead of a field-like event so that its backing field
		/// can be read by RaiseOnExecute. Every other event below follows the same pattern.
		/// </summary>
		public event _DCommandBarsFrameEvents_ExecuteEventHandler Execute
		{
			// Synchronized locks this instance for the duration of the accessor. Two threads
			// adding handlers at once therefore cannot both read the old list and drop one of the
			// additions.
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				// Delegate.Combine returns a new list. Combining with a null field yields just
				// value, and adding the same handler twice makes it run twice per raise.
				ExecuteEvent = (_DCommandBarsFrameEvents_ExecuteEventHandler) System.Delegate.Combine(ExecuteEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				// Delegate.Remove takes out the last matching occurrence and leaves the list
				// unchanged if the handler is absent. Removing the only handler sets the field
				// back to null, which the raise method checks for.
				ExecuteEvent = (_DCommandBarsFrameEvents_ExecuteEventHandler) System.Delegate.Remove(ExecuteEvent, value);
			}
		}
		
		/// <summary>
		/// The public name UpdateEvent is paired with the field UpdateEventEvent and the raiser
		/// RaiseOnUpdateEvent.
		/// </summary>
		public event _DCommandBarsFrameEvents_UpdateEventHandler UpdateEvent
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				// Same combine-and-store step as Execute. The cast is needed because
				// Delegate.Combine returns the base Delegate type.
				UpdateEventEvent = (_DCommandBarsFrameEvents_UpdateEventHandler) System.Delegate.Combine(UpdateEventEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				UpdateEventEvent = (_DCommandBarsFrameEvents_UpdateEventHandler) System.Delegate.Remove(UpdateEventEvent, value);
			}
		}
		
		/// <summary>
		/// This is the control's own resize notification, not the Windows Forms Resize event.
		/// Subscribing here does not hook Control.Resize.
		/// </summary>
		public event System.EventHandler ResizeEvent
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				ResizeEventEvent = (System.EventHandler) System.Delegate.Combine(ResizeEventEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				ResizeEventEvent = (System.EventHandler) System.Delegate.Remove(ResizeEventEvent, value);
			}
		}
		
		/// <summary>
		/// The handler argument type comes from the control's event interface. This wrapper passes
		/// it through without reading it.
		/// </summary>
		public event _DCommandBarsFrameEvents_GetClientBordersWidthEventHandler GetClientBordersWidth
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				GetClientBordersWidthEvent = (_DCommandBarsFrameEvents_GetClientBordersWidthEventHandler) System.Delegate.Combine(GetClientBordersWidthEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				GetClientBordersWidthEvent = (_DCommandBarsFrameEvents_GetClientBordersWidthEventHandler) System.Delegate.Remove(GetClientBordersWidthEvent, value);
			}
		}
		
		/// <summary>
		/// Same synchronized combine/remove pattern. Each event keeps its own field, so subscribing
		/// here has no effect on any other event.
		/// </summary>
		public event _DCommandBarsFrameEvents_ControlSelectedEventHandler ControlSelected
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				ControlSelectedEvent = (_DCommandBarsFrameEvents_ControlSelectedEventHandler) System.Delegate.Combine(ControlSelectedEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				ControlSelectedEvent = (_DCommandBarsFrameEvents_ControlSelectedEventHandler) System.Delegate.Remove(ControlSelectedEvent, value);
			}
		}
		
		public event _DCommandBarsFrameEvents_InitCommandsPopupEventHandler InitCommandsPopup
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				InitCommandsPopupEvent = (_DCommandBarsFrameEvents_InitCommandsPopupEventHandler) System.Delegate.Combine(InitCommandsPopupEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				InitCommandsPopupEvent = (_DCommandBarsFrameEvents_InitCommandsPopupEventHandler) System.Delegate.Remove(InitCommandsPopupEvent, value);
			}
		}
		
		/// <summary>
		/// Subscribers are invoked by RaiseOnResizeClient with whatever argument object the sink
		/// passes in.
		/// </summary>
		public event _DCommandBarsFrameEvents_ResizeClientEventHandler ResizeClient
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				ResizeClientEvent = (_DCommandBarsFrameEvents_ResizeClientEventHandler) System.Delegate.Combine(ResizeClientEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				ResizeClientEvent = (_DCommandBarsFrameEvents_ResizeClientEventHandler) System.Delegate.Remove(ResizeClientEvent, value);
			}
		}
		
		/// <summary>
		/// Handlers receive System.EventArgs, so any color detail has to be read back through
		/// GetSpecialColor.
		/// </summary>
		public event System.EventHandler SpecialColorChanged
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				SpecialColorChangedEvent = (System.EventHandler) System.Delegate.Combine(SpecialColorChangedEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				SpecialColorChangedEvent = (System.EventHandler) System.Delegate.Remove(SpecialColorChangedEvent, value);
			}
		}
		
		public event _DCommandBarsFrameEvents_RepositionAlignedControlsEventHandler RepositionAlignedControls
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				RepositionAlignedControlsEvent = (_DCommandBarsFrameEvents_RepositionAlignedControlsEventHandler) System.Delegate.Combine(RepositionAlignedControlsEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				RepositionAlignedControlsEvent = (_DCommandBarsFrameEvents_RepositionAlignedControlsEventHandler) System.Delegate.Remove(RepositionAlignedControlsEvent, value);
			}
		}
		
		/// <summary>
		/// Customization and the CustomizationDone, CustomizationResetToolBar,
		/// CustomizationAddToolBar, CustomizationDeleteToolBar and CustomizationResetAll events
		/// each keep separate handler lists.
		/// </summary>
		public event _DCommandBarsFrameEvents_CustomizationEventHandler Customization
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				CustomizationEvent = (_DCommandBarsFrameEvents_CustomizationEventHandler) System.Delegate.Combine(CustomizationEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				CustomizationEvent = (_DCommandBarsFrameEvents_CustomizationEventHandler) System.Delegate.Remove(CustomizationEvent, value);
			}
		}
		
		public event _DCommandBarsFrameEvents_ToolBarVisibleChangedEventHandler ToolBarVisibleChanged
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				ToolBarVisibleChangedEvent = (_DCommandBarsFrameEvents_ToolBarVisibleChangedEventHandler) System.Delegate.Combine(ToolBarVisibleChangedEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				ToolBarVisibleChangedEvent = (_DCommandBarsFrameEvents_ToolBarVisibleChangedEventHandler) System.Delegate.Remove(ToolBarVisibleChangedEvent, value);
			}
		}
		
		public event _DCommandBarsFrameEvents_ControlRButtonUpEventHandler ControlRButtonUp
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				ControlRButtonUpEvent = (_DCommandBarsFrameEvents_ControlRButtonUpEventHandler) System.Delegate.Combine(ControlRButtonUpEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				ControlRButtonUpEvent = (_DCommandBarsFrameEvents_ControlRButtonUpEventHandler) System.Delegate.Remove(ControlRButtonUpEvent, value);
			}
		}
		
		/// <summary>
		/// CustomizationDone carries no arguments beyond sender and EventArgs.
		/// </summary>
		public event System.EventHandler CustomizationDone
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				CustomizationDoneEvent = (System.EventHandler) System.Delegate.Combine(CustomizationDoneEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				CustomizationDoneEvent = (System.EventHandler) System.Delegate.Remove(CustomizationDoneEvent, value);
			}
		}
		
		public event _DCommandBarsFrameEvents_CommandBarKeyDownEventHandler CommandBarKeyDown
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				CommandBarKeyDownEvent = (_DCommandBarsFrameEvents_CommandBarKeyDownEventHandler) System.Delegate.Combine(CommandBarKeyDownEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				CommandBarKeyDownEvent = (_DCommandBarsFrameEvents_CommandBarKeyDownEventHandler) System.Delegate.Remove(CommandBarKeyDownEvent, value);
			}
		}

		/// <summary>
		/// Handlers are kept in ToolBarContextMenuEvent and run by RaiseOnToolBarContextMenu in the
		/// order they were added.
		/// </summary>
		public event _DCommandBarsFrameEvents_ToolBarContextMenuEventHandler ToolBarContextMenu
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				ToolBarContextMenuEvent = (_DCommandBarsFrameEvents_ToolBarContextMenuEventHandler) System.Delegate.Combine(ToolBarContextMenuEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				ToolBarContextMenuEvent = (_DCommandBarsFrameEvents_ToolBarContextMenuEventHandler) System.Delegate.Remove(ToolBarContextMenuEvent, value);
			}
		}
		
		/// <summary>
		/// Handlers run via RaiseOnTrackingModeChanged. The current value can also be read from the
		/// read-only TrackingMode property.
		/// </summary>
		public event _DCommandBarsFrameEvents_TrackingModeChangedEventHandler TrackingModeChanged
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				TrackingModeChangedEvent = (_DCommandBarsFrameEvents_TrackingModeChangedEventHandler) System.Delegate.Combine(TrackingModeChangedEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				TrackingModeChangedEvent = (_DCommandBarsFrameEvents_TrackingModeChangedEventHandler) System.Delegate.Remove(TrackingModeChangedEvent, value);
			}
		}
		
		public event _DCommandBarsFrameEvents_CustomizationResetToolBarEventHandler CustomizationResetToolBar
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				CustomizationResetToolBarEvent = (_DCommandBarsFrameEvents_CustomizationResetToolBarEventHandler) System.Delegate.Combine(CustomizationResetToolBarEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				CustomizationResetToolBarEvent = (_DCommandBarsFrameEvents_CustomizationResetToolBarEventHandler) System.Delegate.Remove(CustomizationResetToolBarEvent, value);
			}
		}
		
		public event _DCommandBarsFrameEvents_CustomizationAddToolBarEventHandler CustomizationAddToolBar
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				CustomizationAddToolBarEvent = (_DCommandBarsFrameEvents_CustomizationAddToolBarEventHandler) System.Delegate.Combine(CustomizationAddToolBarEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				CustomizationAddToolBarEvent = (_DCommandBarsFrameEvents_CustomizationAddToolBarEventHandler) System.Delegate.Remove(CustomizationAddToolBarEvent, value);
			}
		}
		
		public event _DCommandBarsFrameEvents_CustomizationDeleteToolBarEventHandler CustomizationDeleteToolBar
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				CustomizationDeleteToolBarEvent = (_DCommandBarsFrameEvents_CustomizationDeleteToolBarEventHandler) System.Delegate.Combine(CustomizationDeleteToolBarEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				CustomizationDeleteToolBarEvent = (_DCommandBarsFrameEvents_CustomizationDeleteToolBarEventHandler) System.Delegate.Remove(CustomizationDeleteToolBarEvent, value);
			}
		}
		
		/// <summary>
		/// ControlNotify uses the same accessor pattern. Its argument object is defined by the
		/// control's event interface.
		/// </summary>
		public event _DCommandBarsFrameEvents_ControlNotifyEventHandler ControlNotify
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				ControlNotifyEvent = (_DCommandBarsFrameEvents_ControlNotifyEventHandler) System.Delegate.Combine(ControlNotifyEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				ControlNotifyEvent = (_DCommandBarsFrameEvents_ControlNotifyEventHandler) System.Delegate.Remove(ControlNotifyEvent, value);
			}
		}
		
		/// <summary>
		/// Handlers are run by RaiseOnGetActiveDocumentID with the argument object supplied by the
		/// sink.
		/// </summary>
		public event _DCommandBarsFrameEvents_GetActiveDocumentIDEventHandler GetActiveDocumentID
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				GetActiveDocumentIDEvent = (_DCommandBarsFrameEvents_GetActiveDocumentIDEventHandler) System.Delegate.Combine(GetActiveDocumentIDEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				GetActiveDocumentIDEvent = (_DCommandBarsFrameEvents_GetActiveDocumentIDEventHandler) System.Delegate.Remove(GetActiveDocumentIDEvent, value);
			}
		}
		
		public event System.EventHandler CustomizationResetAll
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				CustomizationResetAllEvent = (System.EventHandler) System.Delegate.Combine(CustomizationResetAllEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				CustomizationResetAllEvent = (System.EventHandler) System.Delegate.Remove(CustomizationResetAllEvent, value);
			}
		}
		
		/// <summary>
		/// OLEStartDrag and OLECompleteDrag are separate lists. Subscribing to one does not
		/// subscribe to the other.
		/// </summary>
		public event _DCommandBarsFrameEvents_OLEStartDragEventHandler OLEStartDrag
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				OLEStartDragEvent = (_DCommandBarsFrameEvents_OLEStartDragEventHandler) System.Delegate.Combine(OLEStartDragEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				OLEStartDragEvent = (_DCommandBarsFrameEvents_OLEStartDragEventHandler) System.Delegate.Remove(OLEStartDragEvent, value);
			}
		}
		
		public event _DCommandBarsFrameEvents_OLECompleteDragEventHandler OLECompleteDrag
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				OLECompleteDragEvent = (_DCommandBarsFrameEvents_OLECompleteDragEventHandler) System.Delegate.Combine(OLECompleteDragEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				OLECompleteDragEvent = (_DCommandBarsFrameEvents_OLECompleteDragEventHandler) System.Delegate.Remove(OLECompleteDragEvent, value);
			}
		}
		
		/// <summary>
		/// ReCreated uses the plain EventHandler signature and is raised by RaiseOnReCreated.
		/// </summary>
		public event System.EventHandler ReCreated
		{
			[MethodImpl(MethodImplOptions.Synchronized)] 
			add
			{
				ReCreatedEvent = (System.EventHandler) System.Delegate.Combine(ReCreatedEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)] 
			remove
			{
				ReCreatedEvent = (System.EventHandler) System.Delegate.Remove(ReCreatedEvent, value);
			}
		}
		#endregion		
		
		#region Methods Section
		// Methods
		public virtual XtremeCommandBars.CommandBarControl CreateCommandBarControl(string className)
		{
			// Every forwarding method begins with this guard. ocx is null before AttachInterfaces
			// runs or when its cast failed, and the exception records the member name and that a
			// method call was attempted.
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("CreateCommandBarControl", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			// The class name string goes to the control as given; this wrapper performs no
			// validation or null handling.
			return ocx.CreateCommandBarControl(className);
		}
		
		/// <summary>
		/// Follows the same guard-then-forward shape as CreateCommandBarControl. The returned
		/// CommandBar comes straight from the control.
		/// </summary>
		public virtual XtremeCommandBars.CommandBar CreateCommandBar(string className)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("CreateCommandBar", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CreateCommandBar(className);
		}
		
		/// <summary>
		/// The int result is returned unchanged from the control.
		/// </summary>
		public virtual int ContextHelp()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("ContextHelp", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.ContextHelp();
		}
		
		/// <summary>
		/// Only forwards the call. Drag progress is reported through the OLEStartDrag and
		/// OLECompleteDrag events.
		/// </summary>
		public virtual void OLEDrag()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("OLEDrag", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.OLEDrag();
		}
		
		/// <summary>
		/// The name is passed through, and the control's MiniToolBar object is returned as is.
		/// </summary>
		public virtual XtremeCommandBars.MiniToolBar AddMiniToolBar(string name)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("AddMiniToolBar", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.AddMiniToolBar(name);
		}
		
		/// <summary>
		/// commandBar, name and position go to the control in the same order, with no checks here.
		/// </summary>
		public virtual void AddCustomBar(XtremeCommandBars.CommandBar commandBar, string name, XtremeCommandBars.XTPBarPosition position)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("AddCustomBar", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.AddCustomBar(commandBar, name, position);
		}
		
		/// <summary>
		/// This shorter overload always sends false for the third argument. For example,
		/// SaveStateToString(true, false) becomes ocx.SaveStateToString(true, false, false).
		/// </summary>
		public virtual string SaveStateToString(bool saveControls, bool saveOnlyCustomized)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("SaveStateToString", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.SaveStateToString(saveControls, saveOnlyCustomized, false);
		}
		
		/// <summary>
		/// Full overload that passes all three flags through. The two-argument overload is this
		/// call with saveOptions set to false.
		/// </summary>
		public virtual string SaveStateToString(bool saveControls, bool saveOnlyCustomized, bool saveOptions)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("SaveStateToString", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.SaveStateToString(saveControls, saveOnlyCustomized, saveOptions);
		}
		
		/// <summary>
		/// The enable flag is forwarded unchanged.
		/// </summary>
		public virtual void EnableCustomization(bool enable)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("EnableCustomization", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.EnableCustomization(enable);
		}
		
		/// <summary>
		/// Returns whatever object the control hands back, without casting it.
		/// </summary>
		public virtual object GetDispatch()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("GetDispatch", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.GetDispatch();
		}
		
		/// <summary>
		/// The window handle is taken as an int and passed through, so callers holding an IntPtr
		/// must convert it first.
		/// </summary>
		public virtual void SetMDIClient(int hWnd)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("SetMDIClient", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.SetMDIClient(hWnd);
		}
		
		/// <summary>
		/// Forwards the close request to the control.
		/// </summary>
		public virtual void ClosePopups()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("ClosePopups", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.ClosePopups();
		}
		
		/// <summary>
		/// Takes the color as a raw uint in the control's format, not as a System.Drawing.Color.
		/// GetSpecialColor does the conversion in the other direction.
		/// </summary>
		public virtual void SetSpecialColor(XtremeCommandBars.XTPColorManagerColor index, uint color)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("SetSpecialColor", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.SetSpecialColor(index, color);
		}
		
		/// <summary>
		/// name and position are forwarded, and the control's DialogBar is returned.
		/// </summary>
		public virtual XtremeCommandBars.DialogBar AddDialogBar(string name, XtremeCommandBars.XTPBarPosition position)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("AddDialogBar", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.AddDialogBar(name, position);
		}
		
		/// <summary>
		/// This overload calls the interface method through reflection so that it can supply only
		/// profile and state.
		/// </summary>
		public virtual void LoadStateFromXMLString(string profile, string state)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("LoadStateFromXMLString", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			// The array has three slots but only the first two are filled. The third stays null,
			// so the options parameter receives null.
			object[] _p = new object[3];
			_p[0] = profile;
			_p[1] = state;
			Type _t = typeof(_DCommandBarsFrame);
			// The method is looked up by name on _DCommandBarsFrame, and Invoke is run on ocx with
			// the array as its arguments.
			System.Reflection.MethodInfo _m = _t.GetMethod("LoadStateFromXMLString");
			_m.Invoke(ocx, _p);
		}
		
		/// <summary>
		/// Direct overload that passes an explicit StateOptions, which can be obtained from
		/// CreateStateOptions.
		/// </summary>
		public virtual void LoadStateFromXMLString(string profile, string state, XtremeCommandBars.StateOptions options)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("LoadStateFromXMLString", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.LoadStateFromXMLString(profile, state, options);
		}
		
		/// <summary>
		/// Uses the same reflection approach as the two-argument LoadStateFromXMLString. Only
		/// profile is set, and the options slot in the two-element array stays null.
		/// </summary>
		public virtual string SaveStateToXMLString(string profile)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("SaveStateToXMLString", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			object[] _p = new object[2];
			_p[0] = profile;
			Type _t = typeof(_DCommandBarsFrame);
			System.Reflection.MethodInfo _m = _t.GetMethod("SaveStateToXMLString");
			// Invoke returns object, so the string result is cast back. An exception thrown by the
			// control arrives wrapped in TargetInvocationException.
			return (string)_m.Invoke(ocx, _p);
		}
		
		/// <summary>
		/// Typed overload that gives the options object directly instead of leaving it null.
		/// </summary>
		public virtual string SaveStateToXMLString(string profile, XtremeCommandBars.StateOptions options)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("SaveStateToXMLString", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.SaveStateToXMLString(profile, options);
		}
		
		/// <summary>
		/// Returns a StateOptions object created by the control, for the overloads of
		/// LoadStateFromXMLString, SaveStateToXMLString and DoPropExchange that accept one.
		/// </summary>
		public virtual XtremeCommandBars.StateOptions CreateStateOptions()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("CreateStateOptions", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CreateStateOptions();
		}

		/// <summary>
		/// Reflection overload: pPX fills the first slot, and the options slot stays null when the
		/// interface method is invoked.
		/// </summary>
		public virtual void DoPropExchange(XtremeCommandBars.PropExchange pPX)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("DoPropExchange", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			object[] _p = new object[2];
			_p[0] = pPX;
			Type _t = typeof(_DCommandBarsFrame);
			System.Reflection.MethodInfo _m = _t.GetMethod("DoPropExchange");
			_m.Invoke(ocx, _p);
		}
		
		/// <summary>
		/// Typed overload that passes both the exchange object and the options to the control.
		/// </summary>
		public virtual void DoPropExchange(XtremeCommandBars.PropExchange pPX, XtremeCommandBars.StateOptions options)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("DoPropExchange", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.DoPropExchange(pPX, options);
		}
		
		/// <summary>
		/// Forwards to the control; this wrapper keeps no list of bars that would need clearing.
		/// </summary>
		public virtual void DeleteAll()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("DeleteAll", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.DeleteAll();
		}
		
		/// <summary>
		/// Forwards the name and returns the control's CommandBar. The read-only ActiveMenuBar
		/// property reads a menu bar back as a MenuBar.
		/// </summary>
		public virtual XtremeCommandBars.CommandBar AddMenuBar(string name)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("AddMenuBar", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.AddMenuBar(name);
		}
		
		public virtual XtremeCommandBars.TabToolBar AddTabToolBar(string name)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("AddTabToolBar", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.AddTabToolBar(name);
		}
		
		/// <summary>
		/// RibbonBar is used unqualified through the XtremeCommandBars using directive.
		/// </summary>
		public virtual RibbonBar AddRibbonBar(string name)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("AddRibbonBar", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.AddRibbonBar(name);
		}
		
		/// <summary>
		/// Like SetMDIClient, this takes the target window handle as an int.
		/// </summary>
		public virtual void AttachToWindow(int hWnd)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("AttachToWindow", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.AttachToWindow(hWnd);
		}
		
		/// <summary>
		/// The tab number is passed as given; its valid range is decided by the control.
		/// </summary>
		public virtual void ShowCustomizeDialog(int activeTab)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("ShowCustomizeDialog", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.ShowCustomizeDialog(activeTab);
		}
		
		/// <summary>
		/// Only forwards the flag. The handle-based methods EnableOffice2007FrameHandle and
		/// DisableOffice2007FrameHandle take a window handle instead.
		/// </summary>
		public virtual void EnableOffice2007Frame(bool enable)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("EnableOffice2007Frame", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.EnableOffice2007Frame(enable);
		}
		
		public virtual void EnableActions()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("EnableActions", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.EnableActions();
		}
		
		/// <summary>
		/// The id is forwarded, and the control's gallery item collection is returned.
		/// </summary>
		public virtual CommandBarGalleryItems CreateGalleryItems(int id)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("CreateGalleryItems", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CreateGalleryItems(id);
		}
		
		/// <summary>
		/// The int window handle goes straight to the control, just as in AttachToWindow and
		/// SetMDIClient.
		/// </summary>
		public virtual void EnableOffice2007FrameHandle(int hWnd)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("EnableOffice2007FrameHandle", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.EnableOffice2007FrameHandle(hWnd);
		}
		
		public virtual void DisableOffice2007FrameHandle(int hWnd)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("DisableOffice2007FrameHandle", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.DisableOffice2007FrameHandle(hWnd);
		}
		
		/// <summary>
		/// Creates a bar with the given name and position on the control and returns it. The new
		/// bar then shows in Count and the indexer as the control reports them.
		/// </summary>
		public virtual XtremeCommandBars.CommandBar Add(string name, XtremeCommandBars.XTPBarPosition position)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("Add", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.Add(name, position);
		}
		
		/// <summary>
		/// Accepts any object and passes it through untyped; only the control decides what it
		/// accepts.
		/// </summary>
		public virtual void AddImageList(object imageList)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("AddImageList", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.AddImageList(imageList);
		}
		
		/// <summary>
		/// The four edges come from the control through out parameters. If the guard throws first,
		/// the caller's variables are never assigned.
		/// </summary>
		public virtual void GetClientRect(out int left, out int top, out int right, out int bottom)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("GetClientRect", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.GetClientRect(out left, out top, out right, out bottom);
		}
		
		/// <summary>
		/// Forwards the call; this wrapper does not trigger layout on its own.
		/// </summary>
		public virtual void RecalcLayout()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("RecalcLayout", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.RecalcLayout();
		}
		
		/// <summary>
		/// The icon handle, command id, image state and alpha flag are forwarded as they are.
		/// </summary>
		public virtual void AddIconHandle(int icon, int command, int imageState, bool alpha)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("AddIconHandle", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.AddIconHandle(icon, command, imageState, alpha);
		}
		
		/// <summary>
		/// The parameterless overload calls through reflection with all three arguments set to
		/// Type.Missing. The interface method is therefore invoked as though each optional argument
		/// had been left out.
		/// </summary>
		public virtual void SaveCommandBars()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("SaveCommandBars", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			object[] _p = new object[3];
			_p[0] = Type.Missing;
			_p[1] = Type.Missing;
			_p[2] = Type.Missing;
			Type _t = typeof(_DCommandBarsFrame);
			System.Reflection.MethodInfo _m = _t.GetMethod("SaveCommandBars");
			_m.Invoke(ocx, _p);
		}
		
		/// <summary>
		/// Passes registryKey, appName and section as untyped objects, letting the caller choose
		/// which to supply.
		/// </summary>
		public virtual void SaveCommandBars(object registryKey, object appName, object section)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("SaveCommandBars", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.SaveCommandBars(registryKey, appName, section);
		}
		
		/// <summary>
		/// Same Type.Missing pattern as the parameterless SaveCommandBars, so the control uses its
		/// own defaults for every argument.
		/// </summary>
		public virtual void LoadCommandBars()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("LoadCommandBars", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			object[] _p = new object[3];
			_p[0] = Type.Missing;
			_p[1] = Type.Missing;
			_p[2] = Type.Missing;
			Type _t = typeof(_DCommandBarsFrame);
			System.Reflection.MethodInfo _m = _t.GetMethod("LoadCommandBars");
			_m.Invoke(ocx, _p);
		}
		
		/// <summary>
		/// Direct overload that forwards all three objects unchanged.
		/// </summary>
		public virtual void LoadCommandBars(object registryKey, object appName, object section)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("LoadCommandBars", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.LoadCommandBars(registryKey, appName, section);
		}
		
		/// <summary>
		/// Two-slot Type.Missing call, so both the file-or-resource argument and the instance
		/// argument are treated as omitted.
		/// </summary>
		public virtual void LoadDesignerBars()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("LoadDesignerBars", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			object[] _p = new object[2];
			_p[0] = Type.Missing;
			_p[1] = Type.Missing;
			Type _t = typeof(_DCommandBarsFrame);
			System.Reflection.MethodInfo _m = _t.GetMethod("LoadDesignerBars");
			_m.Invoke(ocx, _p);
		}
		
		public virtual void LoadDesignerBars(object fileNameOrResource, object instance)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("LoadDesignerBars", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.LoadDesignerBars(fileNameOrResource, instance);
		}
		
		/// <summary>
		/// All four search arguments are Type.Missing. The object returned by Invoke is cast to
		/// CommandBarControl, and a null result stays null.
		/// </summary>
		public virtual XtremeCommandBars.CommandBarControl FindControl()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("FindControl", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			object[] _p = new object[4];
			_p[0] = Type.Missing;
			_p[1] = Type.Missing;
			_p[2] = Type.Missing;
			_p[3] = Type.Missing;
			Type _t = typeof(_DCommandBarsFrame);
			System.Reflection.MethodInfo _m = _t.GetMethod("FindControl");
			return (CommandBarControl)_m.Invoke(ocx, _p);
		}
		
		/// <summary>
		/// Forwards type, id, visible and recursive as untyped objects, leaving the matching rules
		/// to the control.
		/// </summary>
		public virtual XtremeCommandBars.CommandBarControl FindControl(object type, object id, object visible, object recursive)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("FindControl", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.FindControl(type, id, visible, recursive);
		}
		
		/// <summary>
		/// Also the delegate registered in the constructor, so the host's about-box request reaches
		/// the control through this guard.
		/// </summary>
		public virtual void AboutBox()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.AboutBox();
		}
		
		public virtual void DockToolBar(XtremeCommandBars.CommandBar toolBar, int x, int y, XtremeCommandBars.XTPBarPosition position)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("DockToolBar", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.DockToolBar(toolBar, x, y, position);
		}
		
		/// <summary>
		/// The control returns the color in OLE form, and AxHost.GetColorFromOleColor turns it into
		/// a System.Drawing.Color. For example, a value with red in the low byte and zero green and
		/// blue comes back as pure red.
		/// </summary>
		public virtual System.Drawing.Color GetSpecialColor(XtremeCommandBars.XTPColorManagerColor index)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("GetSpecialColor", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return AxHost.GetColorFromOleColor(ocx.GetSpecialColor(index));
		}
		
		/// <summary>
		/// The show flag is forwarded, and the control's TabWorkspace object is returned. The
		/// read-only TabWorkspace property reads it without changing visibility.
		/// </summary>
		public virtual XtremeCommandBars.TabWorkspace ShowTabWorkspace(bool show)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("ShowTabWorkspace", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.ShowTabWorkspace(show);
		}
		
		/// <summary>
		/// The control object goes in untyped, and the four edge values come back through out
		/// parameters.
		/// </summary>
		public virtual void MoveAlignedControl(object control, out int left, out int top, out int right, out int bottom)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("MoveAlignedControl", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.MoveAlignedControl(control, out left, out top, out right, out bottom);
		}
		
		/// <summary>
		/// Short overload that fills in false for both restoreOptions and silent.
		/// LoadStateFromString(p, true) therefore becomes ocx.LoadStateFromString(p, true, false,
		/// false).
		/// </summary>
		public virtual void LoadStateFromString(string profile, bool restoreControls)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("LoadStateFromString", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.LoadStateFromString(profile, restoreControls, false, false);
		}
		
		/// <summary>
		/// Full overload that passes all four arguments through unchanged.
		/// </summary>
		public virtual void LoadStateFromString(string profile, bool restoreControls, bool restoreOptions, bool silent)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("LoadStateFromString", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.LoadStateFromString(profile, restoreControls, restoreOptions, silent);
		}
		#endregion
		
		#region Properties Section
		// Properties  
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(5)]
		public virtual XtremeCommandBars.XTPVisualTheme VisualTheme
		{
			// Both accessors repeat the null guard. They use PropertyGet or PropertySet so the
			// exception says which kind of access failed.
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("VisualTheme", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.VisualTheme;
			}
			set 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("VisualTheme", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.VisualTheme = value;
			}
		}
		
		/// <summary>
		/// Browsable(false) hides Icons from the property grid, and the Hidden serialization
		/// setting stops the designer from writing it into generated code. The value lives only in
		/// the control.
		/// </summary>
		[Browsable(false), DispId(29), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual XtremeCommandBars.ImageManagerIcons Icons
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("Icons", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.Icons;
			}
			set 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("Icons", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.Icons = value;
			}
		}
		
		/// <summary>
		/// Hidden from designer serialization, so ScaleMode has to be set in code at run time to
		/// take effect.
		/// </summary>
		[DispId(30), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual XtremeCommandBars.XTPScaleMode ScaleMode
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("ScaleMode", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ScaleMode;
			}
			set 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("ScaleMode", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ScaleMode = value;
			}
		}
		
		/// <summary>
		/// Maps to the control's RightToLeft. The wrapper name is CtlRightToLeft because Control
		/// already has a RightToLeft property of a different type.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(46)]
		public virtual bool CtlRightToLeft
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("CtlRightToLeft", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				// The bool comes from ocx.RightToLeft, not from the inherited Control.RightToLeft.
				return ocx.RightToLeft;
			}
			set 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("CtlRightToLeft", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.RightToLeft = value;
			}
		}
		
		/// <summary>
		/// A read/write pass-through to the control's ReCreateReparented value. The ReCreated event
		/// is a separate notification.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(10002000)]
		public virtual bool ReCreateReparented
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("ReCreateReparented", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ReCreateReparented;
			}
			set 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("ReCreateReparented", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ReCreateReparented = value;
			}
		}
		
		/// <summary>
		/// Read-only. The number is asked of the control on every read and is not cached.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1)]
		public virtual int Count
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("Count", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.Count;
			}
		}
		
		/// <summary>
		/// DispId(0) makes this the control's default member. That is why the exception text says
		/// Item, matching the DefaultProperty attribute on the class.
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0)]
		public virtual XtremeCommandBars.CommandBar this[int index]
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("Item", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				// The index goes to the control unchanged, so the valid range and the behaviour
				// for out-of-range values are the control's.
				return ocx[index];
			}
		}
		
		/// <summary>
		/// This and the following read-only properties fetch a fresh reference from the control on
		/// each get; this class stores none of the returned objects.
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(4)]
		public virtual XtremeCommandBars.MenuBar ActiveMenuBar
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("ActiveMenuBar", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ActiveMenuBar;
			}
		}
		
		/// <summary>
		/// Read-only, hidden from the designer, and forwarded directly to the control's
		/// KeyBindings.
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(10)]
		public virtual XtremeCommandBars.KeyBindings KeyBindings
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("KeyBindings", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.KeyBindings;
			}
		}
		
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(12)]
		public virtual XtremeCommandBars.CommandBarsOptions Options
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("Options", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.Options;
			}
		}
		
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(22)]
		public virtual XtremeCommandBars.TabWorkspace TabWorkspace
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("TabWorkspace", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.TabWorkspace;
			}
		}
		
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(25)]
		public virtual XtremeCommandBars.StatusBar StatusBar
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("StatusBar", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.StatusBar;
			}
		}
		
		/// <summary>
		/// MessageBar is used unqualified through the XtremeCommandBars using directive.
		/// </summary>
		[Browsable(false), DispId(28), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual MessageBar MessageBar
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("MessageBar", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.MessageBar;
			}
		}
		
		[Browsable(false), DispId(27), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual XtremeCommandBars.CommandBarControls DesignerControls
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("DesignerControls", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.DesignerControls;
			}
		}
		
		[Browsable(false), DispId(33), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual XtremeCommandBars.CommandBarsGlobalSettings GlobalSettings
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("GlobalSettings", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.GlobalSettings;
			}
		}
		
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(40)]
		public virtual XtremeCommandBars.CommandBarControl CustomizedControl
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("CustomizedControl", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.CustomizedControl;
			}
		}
		
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(42)]
		public virtual XtremeCommandBars.ToolTipContext ToolTipContext
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("ToolTipContext", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ToolTipContext;
			}
		}
		
		/// <summary>
		/// Read-only and visible in the property grid, since it is not marked Browsable(false).
		/// Changes are reported through the TrackingModeChanged event.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(43)]
		public virtual bool TrackingMode
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("TrackingMode", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.TrackingMode;
			}
		}
		
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(44)]
		public virtual XtremeCommandBars.CommandBar FocusedCommandBar
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("FocusedCommandBar", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.FocusedCommandBar;
			}
		}
		
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(54)]
		public virtual XtremeCommandBars.CommandBarActions Actions
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("Actions", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.Actions;
			}
		}
		
		/// <summary>
		/// Each read returns the control's current PaintManager object.
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(55)]
		public virtual XtremeCommandBars.PaintManager PaintManager
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("PaintManager", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.PaintManager;
			}
		}
		
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(61)]
		public virtual XtremeCommandBars.CommandBarsContextMenus ContextMenus
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("ContextMenus", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ContextMenus;
			}
		}
		
		/// <summary>
		/// Read-only pass-through. Like the other object-valued properties, it throws
		/// InvalidActiveXStateException with PropertyGet when ocx is null.
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(64)]
		public virtual XtremeCommandBars.RecentFileList RecentFileList
		{
			get 
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("RecentFileList", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.RecentFileList;
			}
		}
		#endregion

        /// <summary>
        /// AxHost calls this to hook up events. It needs ocx from AttachInterfaces, because the
        /// cookie connects the multicaster to that object.
        /// </summary>
        protected override void CreateSink()
		{
			try
			{
				// A new multicaster is built on each call, and it is handed this instance so it
				// can call back into the wrapper.
				eventMulticaster = new AxCommandBarsFrameEventMulticaster(this);
				// ConnectionPointCookie ties the multicaster to the _DCommandBarsFrameEvents
				// connection point on ocx. The returned cookie is kept for DetachSink.
				cookie = new ConnectionPointCookie(ocx, eventMulticaster, typeof(_DCommandBarsFrameEvents));
			}
			catch
			{
			} 
		}
        /// <summary>
        /// AxHost calls this when events are being unhooked. Any exception, including one caused by
        /// a cookie that was never created, is swallowed here.
        /// </summary>
        protected override void DetachSink()
		{
			try
			{
				// Disconnects the same connection that CreateSink opened, after which the
				// multicaster gets no more callbacks.
				cookie.Disconnect();
			}
			catch
			{
			} 
		}
        /// <summary>
        /// AxHost calls this once the control exists. It is what makes ocx non-null, which every
        /// guarded member depends on.
        /// </summary>
        protected override void AttachInterfaces()
		{
			try
			{
				// GetOcx returns the control as an object. If the cast to _DCommandBarsFrame
				// fails, the exception is swallowed and ocx keeps its previous value.
				ocx = (_DCommandBarsFrame)GetOcx();
			}
			catch
			{
			} 
		}
		
		#region RaiseOnEvent
		// Raises Events 
		internal void RaiseOnExecute(object sender, _DCommandBarsFrameEvents_ExecuteEvent e)
		{
			// The null check skips the call when nobody is subscribed, because invoking a null
			// delegate would throw.
			if (ExecuteEvent != null)
			{
				// Handlers run synchronously in subscription order on the caller's thread. An
				// exception from one handler stops the rest and propagates to the caller.
				ExecuteEvent(sender, e);
			}
		}
		
		/// <summary>
		/// Like every RaiseOn method, this is internal, so only code in the same assembly can
		/// trigger the public event.
		/// </summary>
		internal void RaiseOnUpdateEvent(object sender, _DCommandBarsFrameEvents_UpdateEvent e)
		{
			if (UpdateEventEvent != null)
			{
				UpdateEventEvent(sender, e);
			}
		}
		
		/// <summary>
		/// Sender and EventArgs are forwarded unchanged to the ResizeEvent subscribers.
		/// </summary>
		internal void RaiseOnResizeEvent(object sender, System.EventArgs e)
		{
			if (ResizeEventEvent != null)
			{
				ResizeEventEvent(sender, e);
			}
		}
		
		/// <summary>
		/// The argument object is passed to handlers as received, so any values they set on it are
		/// visible to whoever raised it.
		/// </summary>
		internal void RaiseOnGetClientBordersWidth(object sender, _DCommandBarsFrameEvents_GetClientBordersWidthEvent e)
		{
			if (GetClientBordersWidthEvent != null)
			{
				GetClientBordersWidthEvent(sender, e);
			}
		}
		
		internal void RaiseOnControlSelected(object sender, _DCommandBarsFrameEvents_ControlSelectedEvent e)
		{
			if (ControlSelectedEvent != null)
			{
				ControlSelectedEvent(sender, e);
			}
		}
		
		internal void RaiseOnInitCommandsPopup(object sender, _DCommandBarsFrameEvents_InitCommandsPopupEvent e)
		{
			if (InitCommandsPopupEvent != null)
			{
				InitCommandsPopupEvent(sender, e);
			}
		}
		
		internal void RaiseOnResizeClient(object sender, _DCommandBarsFrameEvents_ResizeClientEvent e)
		{
			if (ResizeClientEvent != null)
			{
				ResizeClientEvent(sender, e);
			}
		}
		
		/// <summary>
		/// Raises SpecialColorChanged with the sender and args given; nothing is added here.
		/// </summary>
		internal void RaiseOnSpecialColorChanged(object sender, System.EventArgs e)
		{
			if (SpecialColorChangedEvent != null)
			{
				SpecialColorChangedEvent(sender, e);
			}
		}
		
		internal void RaiseOnRepositionAlignedControls(object sender, _DCommandBarsFrameEvents_RepositionAlignedControlsEvent e)
		{
			if (RepositionAlignedControlsEvent != null)
			{
				RepositionAlignedControlsEvent(sender, e);
			}
		}
		
		/// <summary>
		/// Invokes the Customization handlers, after the same null check as the other raisers.
		/// </summary>
		internal void RaiseOnCustomization(object sender, _DCommandBarsFrameEvents_CustomizationEvent e)
		{
			if (CustomizationEvent != null)
			{
				CustomizationEvent(sender, e);
			}
		}
		
		internal void RaiseOnToolBarVisibleChanged(object sender, _DCommandBarsFrameEvents_ToolBarVisibleChangedEvent e)
		{
			if (ToolBarVisibleChangedEvent != null)
			{
				ToolBarVisibleChangedEvent(sender, e);
			}
		}
		
		internal void RaiseOnControlRButtonUp(object sender, _DCommandBarsFrameEvents_ControlRButtonUpEvent e)
		{
			if (ControlRButtonUpEvent != null)
			{
				ControlRButtonUpEvent(sender, e);
			}
		}
		
		/// <summary>
		/// One of the plain-EventArgs raisers. Sender and args are passed through unchanged.
		/// </summary>
		internal void RaiseOnCustomizationDone(object sender, System.EventArgs e)
		{
			if (CustomizationDoneEvent != null)
			{
				CustomizationDoneEvent(sender, e);
			}
		}
		
		internal void RaiseOnCommandBarKeyDown(object sender, _DCommandBarsFrameEvents_CommandBarKeyDownEvent e)
		{
			if (CommandBarKeyDownEvent != null)
			{
				CommandBarKeyDownEvent(sender, e);
			}
		}
		
		internal void RaiseOnToolBarContextMenu(object sender, _DCommandBarsFrameEvents_ToolBarContextMenuEvent e)
		{
			if (ToolBarContextMenuEvent != null)
			{
				ToolBarContextMenuEvent(sender, e);
			}
		}
		
		internal void RaiseOnTrackingModeChanged(object sender, _DCommandBarsFrameEvents_TrackingModeChangedEvent e)
		{
			if (TrackingModeChangedEvent != null)
			{
				TrackingModeChangedEvent(sender, e);
			}
		}
		
		internal void RaiseOnCustomizationResetToolBar(object sender, _DCommandBarsFrameEvents_CustomizationResetToolBarEvent e)
		{
			if (CustomizationResetToolBarEvent != null)
			{
				CustomizationResetToolBarEvent(sender, e);
			}
		}
		
		internal void RaiseOnCustomizationAddToolBar(object sender, _DCommandBarsFrameEvents_CustomizationAddToolBarEvent e)
		{
			if (CustomizationAddToolBarEvent != null)
			{
				CustomizationAddToolBarEvent(sender, e);
			}
		}
		
		internal void RaiseOnCustomizationDeleteToolBar(object sender, _DCommandBarsFrameEvents_CustomizationDeleteToolBarEvent e)
		{
			if (CustomizationDeleteToolBarEvent != null)
			{
				CustomizationDeleteToolBarEvent(sender, e);
			}
		}
		
		internal void RaiseOnControlNotify(object sender, _DCommandBarsFrameEvents_ControlNotifyEvent e)
		{
			if (ControlNotifyEvent != null)
			{
				ControlNotifyEvent(sender, e);
			}
		}
		
		/// <summary>
		/// Handlers share one argument object, so a later handler sees changes made by an earlier
		/// one.
		/// </summary>
		internal void RaiseOnGetActiveDocumentID(object sender, _DCommandBarsFrameEvents_GetActiveDocumentIDEvent e)
		{
			if (GetActiveDocumentIDEvent != null)
			{
				GetActiveDocumentIDEvent(sender, e);
			}
		}
		
		internal void RaiseOnCustomizationResetAll(object sender, System.EventArgs e)
		{
			if (CustomizationResetAllEvent != null)
			{
				CustomizationResetAllEvent(sender, e);
			}
		}
		
		internal void RaiseOnOLEStartDrag(object sender, _DCommandBarsFrameEvents_OLEStartDragEvent e)
		{
			if (OLEStartDragEvent != null)
			{
				OLEStartDragEvent(sender, e);
			}
		}
		
		internal void RaiseOnOLECompleteDrag(object sender, _DCommandBarsFrameEvents_OLECompleteDragEvent e)
		{
			if (OLECompleteDragEvent != null)
			{
				OLECompleteDragEvent(sender, e);
			}
		}
		
		/// <summary>
		/// The last raiser, for ReCreated. It follows the same check-then-invoke pattern as all the
		/// others.
		/// </summary>
		internal void RaiseOnReCreated(object sender, System.EventArgs e)
		{
			if (ReCreatedEvent != null)
			{
				ReCreatedEvent(sender, e);
			}
		}
		#endregion
	}
}
