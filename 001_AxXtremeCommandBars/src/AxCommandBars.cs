#pragma warning disable 1591

namespace AxXtremeCommandBars
{


    ///<summary>
    /// Represents the ActiveX Control 'Command Bars'
    ///</summary>
    [System.ComponentModel.DesignTimeVisible(true)]
    [System.ComponentModel.DefaultProperty("Item")]
    [System.Windows.Forms.AxHost.ClsidAttribute("{9a8b1301-1c4d-4de8-bc4a-5240617d4930}")]
    [System.ComponentModel.DefaultEvent("Execute")]
    public class AxCommandBars : CommandBarsStandIn.ActiveXHost, System.Collections.IEnumerable
    {
        /// <summary>
        /// Cached interface to the hosted control, assigned only in AttachInterfaces. It stays null
        /// until that cast succeeds, and stays as it was if the cast throws, because the exception
        /// is swallowed there. Every public member tests this field before touching the control, so
        /// its null state decides whether a call reaches the control or raises
        /// InvalidActiveXStateException.
        /// </summary>
        private XtremeCommandBars._DCommandBars ocx;
        /// <summary>
        /// Event sink object created in CreateSink with this wrapper as its constructor argument.
        /// It is passed to the connection point cookie as the object that receives
        /// _DCommandBarsEvents calls. It stays null if CreateSink throws before the assignment.
        /// </summary>
        private AxCommandBarsEventMulticaster eventMulticaster;
        /// <summary>
        /// Handle on the event connection, made in CreateSink and released by Disconnect in
        /// DetachSink. If CreateSink failed before assigning it, the Disconnect call in DetachSink
        /// fails inside its try block and the exception is ignored.
        /// </summary>
        private CommandBarsStandIn.ActiveXHost.ConnectionPointCookie cookie;


        /// <summary>
        /// Passes the same GUID as the ClsidAttribute on the class, written here without braces.
        /// Changing one without the other leaves the two identifiers out of step.
        /// </summary>
        public AxCommandBars() : base("9a8b1301-1c4d-4de8-bc4a-5240617d4930")
        {
			// Registers AboutBox as the base class's about-box delegate. AboutBox checks ocx like
			// the other members, so if the delegate is invoked before the interfaces are attached,
			// it raises InvalidActiveXStateException instead of showing anything.
			SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
        }

        #region Properties
        ///<summary>
        /// ActiveX Control Properties
        ///</summary>

        /// <summary>
        /// Get or set the current visual theme
        /// </summary>
        [System.Runtime.InteropServices.DispId(5)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual XtremeCommandBars.XTPVisualTheme VisualTheme
        {
            // The getter does no caching of its own: each read is a round trip to the control's
            // VisualTheme.
            get 
            {
                // Every accessor and method in the class starts with this test. Without it, a call
                // made before AttachInterfaces succeeds would fail with a NullReferenceException.
                // With it, the caller gets an AxHost exception that names the member and the kind
                // of access.
                if (ocx == null) 
                {
                    // The string is the member name reported in the exception and the enum says it
                    // was a property read. Both are chosen per member, so copying a block without
                    // editing them gives misleading errors.
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "VisualTheme", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns the enum value reported by the control, unchanged.
                return ocx.VisualTheme;
            }
            // A write is guarded the same way but reports PropertySet, so the exception tells a
            // read failure from a write failure.
            set 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "VisualTheme", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Writes straight through to the control. The wrapper keeps no copy of value, so
                // the next get asks the control again.
                ocx.VisualTheme = value;
            }                        
        }
            
        /// <summary>
        /// Get access to the active image manager object
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        [System.Runtime.InteropServices.DispId(29)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual XtremeCommandBars.ImageManagerIcons Icons
        {
            // Browsable(false) only hides Icons from the property grid. The getter and setter
            // below still work from code once ocx is attached.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "Icons", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns the control's ImageManagerIcons object as the control hands it back,
                // with no wrapping of its own.
                return ocx.Icons;
            }
            set 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "Icons", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Assigns an ImageManagerIcons object to the control in one step. Nothing here
                // checks value for null before it is passed on.
                ocx.Icons = value;
            }                        
        }

        /// <summary>
        /// Hidden serialization means the designer writes no code for ScaleMode. Any value the form
        /// needs has to be assigned from code after the control is attached.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(30)]
        public virtual XtremeCommandBars.XTPScaleMode ScaleMode
        {
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "ScaleMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Reads the control's ScaleMode enum on each access.
                return ocx.ScaleMode;
            }
            set 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "ScaleMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Forwards the new scale mode to the control with no range check on the enum
                // value.
                ocx.ScaleMode = value;
            }                        
        }
        
        /// <summary>
        /// The wrapper name CtlRightToLeft maps to the control's RightToLeft member in both
        /// accessors below.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(46)]
        public virtual bool CtlRightToLeft
        {
            get 
            {
                if (ocx == null) 
                {
                    // The exception reports CtlRightToLeft, the wrapper's name, even though the
                    // value read is ocx.RightToLeft.
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "CtlRightToLeft", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Reads ocx.RightToLeft, not a member called CtlRightToLeft, so renaming either
                // side breaks the mapping.
                return ocx.RightToLeft;
            }
            set 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "CtlRightToLeft", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Writes ocx.RightToLeft; the two accessors must keep naming the same control
                // member.
                ocx.RightToLeft = value;
            }                        
        }
        
        /// <summary>
        /// Same forwarding pattern as the other flags. A separate SetAllCaps method further down
        /// also changes this setting, through a different member of ocx.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(69)]
        public virtual bool IsAllCaps
        {
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "IsAllCaps", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Reads the current state straight from the control.
                return ocx.IsAllCaps;
            }
            set 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "IsAllCaps", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Sets ocx.IsAllCaps directly, while SetAllCaps calls the control's method of that
                // name. The two paths reach different members of the interface.
                ocx.IsAllCaps = value;
            }                        
        }
            
        /// <summary>
        /// Pairs with the AllowFrameTransparency method below, which forwards to a separate control
        /// method rather than to this property.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(71)]
        public virtual bool IsAllowFrameTransparency
        {
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "IsAllowFrameTransparency", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns the control's current flag with no local state involved.
                return ocx.IsAllowFrameTransparency;
            }
            set 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "IsAllowFrameTransparency", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Assigns the flag on the control; the wrapper neither validates nor remembers it.
                ocx.IsAllowFrameTransparency = value;
            }                        
        }

        /// <summary>
        /// Get or set re-creation of window when reparented
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(10002000)]
        public virtual bool ReCreateReparented
        {
            // Its DispId differs widely from the small numbers on the other members, but the
            // accessors follow the same null-check and forward pattern.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "ReCreateReparented", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Reads the control's ReCreateReparented flag on each call.
                return ocx.ReCreateReparented;
            }
            set 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "ReCreateReparented", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Forwards the flag to the control; the setting is not stored in the wrapper.
                ocx.ReCreateReparented = value;
            }                        
        }
        
        /// <summary>
        /// Retrieves the number of items in the specified collection.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(1)]
        public virtual int Count
        {
            // Count, the indexer and GetEnumerator are the three ways this class exposes the
            // control's collection of command bars. All three need ocx attached.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "Count", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns the number reported by the control at the moment of the call. A value
                // read earlier can go stale after bars are added or deleted through Add,
                // AddMenuBar or DeleteAll.
                return ocx.Count;
            }
        }
            
        /// <summary>
        /// Retrieves an individual item in the collection (by item number)
        /// </summary>
        [System.Runtime.InteropServices.DispId(0)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.Browsable(false)]
        public virtual XtremeCommandBars.CommandBar this[int index]
        {
            // The indexer is what DefaultProperty("Item") on the class refers to. The exception
            // below reports Item as the member name for that reason.
            get 
            {
                // There is no range check here. The wrapper passes index through unchanged and
                // leaves out-of-range handling, and whether indexes start at zero or one, to the
                // control.
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "Item", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Forwards the int index to the control's default member and returns the
                // CommandBar it gives back.
                return ocx[index];
            }
        }

        
        /// <summary>
        /// Gets the active menu bar.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(4)]
        [System.ComponentModel.Browsable(false)]
        public virtual XtremeCommandBars.MenuBar ActiveMenuBar
        {
            // The read-only object properties from here on all share one shape: guard, then return
            // the control's object. None has a setter, so assignment from code does not compile.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "ActiveMenuBar", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns the MenuBar object the control reports, which may differ from the
                // CommandBar returned by an earlier AddMenuBar call only in its declared type.
                return ocx.ActiveMenuBar;
            }
        }
            
        /// <summary>
        /// Gets the command bars key bindings object.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.Browsable(false)]
        [System.Runtime.InteropServices.DispId(10)]
        public virtual XtremeCommandBars.KeyBindings KeyBindings
        {
            // Read-only access to the key binding object; changes are made on the returned object,
            // not through this property.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "KeyBindings", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns the control's KeyBindings object without wrapping.
                return ocx.KeyBindings;
            }
        }
        
        /// <summary>
        /// Gets the options object.
        /// </summary>
        [System.Runtime.InteropServices.DispId(12)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.Browsable(false)]
        public virtual XtremeCommandBars.CommandBarsOptions Options
        {
            // Browsable(false) keeps the options object out of the property grid. Code can still
            // read it and change settings on the returned object.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "Options", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns the control's CommandBarsOptions object.
                return ocx.Options;
            }
        }

        /// <summary>
        /// Get the Tab Workspace object.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.Browsable(false)]
        [System.Runtime.InteropServices.DispId(22)]
        public virtual XtremeCommandBars.TabWorkspace TabWorkspace
        {
            // ShowTabWorkspace below also returns a TabWorkspace. Both reach the control; this
            // getter only reads and does not show or hide anything.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "TabWorkspace", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns whatever TabWorkspace object the control currently reports.
                return ocx.TabWorkspace;
            }
        }


        /// <summary>
        /// Gets access to the active status bar.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(25)]
        [System.ComponentModel.Browsable(false)]
        public virtual XtremeCommandBars.StatusBar StatusBar
        {
            // Read-only view of the status bar object owned by the control.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "StatusBar", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns ocx.StatusBar as handed back.
                return ocx.StatusBar;
            }
        }
            
        /// <summary>
        /// Gets access to the active message bar.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(28)]
        [System.ComponentModel.Browsable(false)]
        public virtual XtremeCommandBars.MessageBar MessageBar
        {
            // The MessageBarClosed event further down belongs with this object; this getter only
            // returns the current message bar.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "MessageBar", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns the control's MessageBar object.
                return ocx.MessageBar;
            }
        }
            
        /// <summary>
        /// Get access to the command bar designer control collection.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(27)]
        [System.ComponentModel.Browsable(false)]
        public virtual XtremeCommandBars.CommandBarControls DesignerControls
        {
            // Returns the control collection used by the designer.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "DesignerControls", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Forwards to ocx.DesignerControls.
                return ocx.DesignerControls;
            }
        }
            
        /// <summary>
        /// Gets object that allows access to global command bar settings.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(33)]
        [System.ComponentModel.Browsable(false)]
        public virtual XtremeCommandBars.CommandBarsGlobalSettings GlobalSettings
        {
            // GlobalSettings is reached through this instance even though it carries settings that
            // apply to all command bars.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "GlobalSettings", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns the control's CommandBarsGlobalSettings object.
                return ocx.GlobalSettings;
            }
        }
            
        /// <summary>
        /// Gets the control that is being customized.
        /// </summary>
        [System.Runtime.InteropServices.DispId(40)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.Browsable(false)]
        public virtual XtremeCommandBars.CommandBarControl CustomizedControl
        {
            // Reads which control is being customized. Interpreting a null or empty result is left
            // to the caller.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "CustomizedControl", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns ocx.CustomizedControl unchanged.
                return ocx.CustomizedControl;
            }
        }
            
        /// <summary>
        /// Gets access to the ToolTipContext.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.Browsable(false)]
        [System.Runtime.InteropServices.DispId(42)]
        public virtual XtremeCommandBars.ToolTipContext ToolTipContext
        {
            // Read-only access to the tooltip settings object.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "ToolTipContext", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns the control's ToolTipContext.
                return ocx.ToolTipContext;
            }
        }
            
        /// <summary>
        /// Gets a boolean value (read-only) that indicates if command bars tracking is active.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(43)]
        public virtual bool TrackingMode
        {
            // A bool snapshot. The TrackingModeChanged event, relayed by
            // RaiseOnTrackingModeChanged, tells subscribers when it changes instead of their
            // having to poll this value.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "TrackingMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Reads the flag from the control each time.
                return ocx.TrackingMode;
            }
        }
            
        /// <summary>
        /// Gets active (focused) command bar.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.Browsable(false)]
        [System.Runtime.InteropServices.DispId(44)]
        public virtual XtremeCommandBars.CommandBar FocusedCommandBar
        {
            // Returns the command bar that currently has focus, as reported by the control at call
            // time.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "FocusedCommandBar", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Forwards to ocx.FocusedCommandBar.
                return ocx.FocusedCommandBar;
            }
        }
            
        /// <summary>
        /// Gets access to the CommandBarActions allowing to manage keyboard shortcuts, menu animations,... as well as command icons management.
        /// </summary>
        [System.Runtime.InteropServices.DispId(54)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.Browsable(false)]
        public virtual XtremeCommandBars.CommandBarActions Actions
        {
            // EnableActions below is a separate call on the control. This getter only returns the
            // actions object and does not turn anything on.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "Actions", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns the control's CommandBarActions object.
                return ocx.Actions;
            }
        }
            
        /// <summary>
        /// Gets the PaintManager object.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(55)]
        [System.ComponentModel.Browsable(false)]
        public virtual XtremeCommandBars.PaintManager PaintManager
        {
            // Returns the paint manager object; drawing settings are changed on that object.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "PaintManager", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Forwards to ocx.PaintManager.
                return ocx.PaintManager;
            }
        }
            
        /// <summary>
        /// Gets the CommandBarContextMenus object.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(61)]
        [System.ComponentModel.Browsable(false)]
        public virtual XtremeCommandBars.CommandBarsContextMenus ContextMenus
        {
            // Read-only access to the context menu collection.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "ContextMenus", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns the control's CommandBarsContextMenus object.
                return ocx.ContextMenus;
            }
        }
            
        /// <summary>
        /// Gets the MRU (Most Recently Used) File List object.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(
            System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(64)]
        [System.ComponentModel.Browsable(false)]
        public virtual XtremeCommandBars.RecentFileList RecentFileList
        {
            // Read-only access to the recent file list object.
            get 
            {
                if (ocx == null) 
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "RecentFileList", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns ocx.RecentFileList unchanged.
                return ocx.RecentFileList;
            }
        }
            
        
        #endregion
            
        #region Events
        /// <summary>
        /// Command bars command event.
        /// </summary>
        public event _DCommandBarsEvents_ExecuteEventHandler Execute;

        /// <summary>
        /// Command Bars Update event.
        /// </summary>
        public event _DCommandBarsEvents_UpdateEventHandler UpdateEvent;

        /// <summary>
        /// Command bars resize event.
        /// </summary>
        public event System.EventHandler ResizeEvent;

        /// <summary>
        /// Command bars compute client borders callback event.
        /// </summary>
        public event _DCommandBarsEvents_GetClientBordersWidthEventHandler GetClientBordersWidth;

        /// <summary>
        /// Command bars command control selected event.
        /// </summary>
        public event _DCommandBarsEvents_ControlSelectedEventHandler ControlSelected;

        /// <summary>
        /// This event is occurred when the command bar popup is about to be displayed.
        /// </summary>
        public event _DCommandBarsEvents_InitCommandsPopupEventHandler InitCommandsPopup;

        /// <summary>
        /// Command bars resize event.
        /// </summary>
        public event _DCommandBarsEvents_ResizeClientEventHandler ResizeClient;

        /// <summary>
        /// Command bars event fired when SpecialColor changed.
        /// </summary>
        public event System.EventHandler SpecialColorChanged;

        /// <summary>
        /// This event is occurred when Command Bars DockingPane Aligned position is needed.
        /// </summary>
        public event _DCommandBarsEvents_RepositionAlignedControlsEventHandler RepositionAlignedControls;

        /// <summary>
        /// This event occurs during a customization.
        /// </summary>
        public event _DCommandBarsEvents_CustomizationEventHandler Customization;

        /// <summary>
        /// Command bars ToolBar visible changed event.
        /// </summary>
        public event _DCommandBarsEvents_ToolBarVisibleChangedEventHandler ToolBarVisibleChanged;

        /// <summary>
        /// This event is occurred when the user right clicks on a control.
        /// </summary>
        public event _DCommandBarsEvents_ControlRButtonUpEventHandler ControlRButtonUp;

        /// <summary>
        /// This event is occurred when the customization mode is started or closed.
        /// </summary>
        public event System.EventHandler CustomizationDone;

        /// <summary>
        /// This event is fired when a key is pressed.
        /// </summary>
        public event _DCommandBarsEvents_CommandBarKeyDownEventHandler CommandBarKeyDown;

        /// <summary>
        /// This event is fired when a user right clicks on a toolbar or a menu.
        /// </summary>
        public event _DCommandBarsEvents_ToolBarContextMenuEventHandler ToolBarContextMenu;

        /// <summary>
        /// This event is fired when tracking mode changed.
        /// </summary>
        public event _DCommandBarsEvents_TrackingModeChangedEventHandler TrackingModeChanged;

        /// <summary>
        /// This event is fired when a toolbar is reset.
        /// </summary>
        public event _DCommandBarsEvents_CustomizationResetToolBarEventHandler CustomizationResetToolBar;

        /// <summary>
        /// This event is fired when a toolbar is added.
        /// </summary>
        public event _DCommandBarsEvents_CustomizationAddToolBarEventHandler CustomizationAddToolBar;

        /// <summary>
        /// This event is fired when a toolbar is deleted.
        /// </summary>
        public event _DCommandBarsEvents_CustomizationDeleteToolBarEventHandler CustomizationDeleteToolBar;

        /// <summary>
        /// This event is fired when a control sends a notification.
        /// </summary>
        public event _DCommandBarsEvents_ControlNotifyEventHandler ControlNotify;

        /// <summary>
        /// This event is fired when MessageBar needs a hint of the active document ID.
        /// </summary>
        public event _DCommandBarsEvents_GetActiveDocumentIDEventHandler GetActiveDocumentID;

        /// <summary>
        /// This event is fired when the customization has been reset to default state.
        /// </summary>
        public event System.EventHandler CustomizationResetAll;

        /// <summary>
        /// This event is fired when the MessageBar is closed.
        /// </summary>
        public event _DCommandBarsEvents_MessageBarClosedEventHandler MessageBarClosed;

        /// <summary>
        /// This event is fired when OLE drag is initiated.
        /// </summary>
        public event _DCommandBarsEvents_OLEStartDragEventHandler OLEStartDrag;

        /// <summary>
        /// This event is fired when OLE drag completes.
        /// </summary>
        public event _DCommandBarsEvents_OLECompleteDragEventHandler OLECompleteDrag;

        /// <summary>
        /// This event is fired after the command bars have been re-created.
        /// </summary>
        public event System.EventHandler ReCreated;

        #endregion
        #region Methods
        ///<summary>
        /// Creates a new CommandBarGalleryItems object.
        ///</summary>
        public virtual XtremeCommandBars.CommandBarGalleryItems CreateGalleryItems(int id)
        {
            // Methods use the same guard as properties but report MethodInvoke as the kind of
            // access.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "CreateGalleryItems", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Passes id through unchanged and returns the new gallery items object the control
            // creates.
            return ocx.CreateGalleryItems(id);
        }
         
        ///<summary>
        /// Enables Office 2007 frame drawing on 3rd-party frames.
        ///</summary>
        public virtual void EnableOffice2007FrameHandle(int hWnd)
        {
            // hWnd is a 32-bit int, so callers holding a window handle as an IntPtr have to
            // convert it before calling.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "EnableOffice2007FrameHandle", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards the handle to the control. DisableOffice2007FrameHandle below takes the
            // same kind of handle for the reverse call.
            ocx.EnableOffice2007FrameHandle(hWnd);

        }
         
        ///<summary>
        /// Creates a CommandBarControl that can be inserted inside a CommandBar.
        ///</summary>
        public virtual XtremeCommandBars.CommandBarControl CreateCommandBarControl(string className)
        {
            // The className string goes to the control unchecked; what a null or unknown name
            // produces is up to the control.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "CreateCommandBarControl", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Returns the CommandBarControl created by the control. It can be handed to code that
            // inserts controls into a CommandBar.
            return ocx.CreateCommandBarControl(className);
        }
         
        ///<summary>
        /// Creates a command bar that can be inserted inside a frame.
        ///</summary>
        public virtual XtremeCommandBars.CommandBar CreateCommandBar(string className)
        {
            // Creates a bar without adding it. AddCustomBar accepts a CommandBar together with a
            // name and a position, such as one made here.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "CreateCommandBar", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Forwards className and returns the control's new CommandBar.
            return ocx.CreateCommandBar(className);
        }
         
        ///<summary>
        /// Turn on the help cursor.
        ///</summary>
        public virtual int ContextHelp()
        {
            // Returns the control's int result unchanged; the wrapper gives its value no meaning.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "ContextHelp", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Forwards the call and passes the int result back as is.
            return ocx.ContextHelp();
        }
         
        ///<summary>
        /// Initiates OLE drag.
        ///</summary>
        public virtual void OLEDrag()
        {
            // Starts a drag through the control. Progress is reported through the OLEStartDrag and
            // OLECompleteDrag events relayed near the end of the class.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "OLEDrag", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards with no arguments; nothing is returned.
            ocx.OLEDrag();

        }
         
        ///<summary>
        /// Creates a new mini toolbar.
        ///</summary>
        public virtual XtremeCommandBars.MiniToolBar AddMiniToolBar(string name)
        {
            // The name goes unchecked to the control, which returns the new MiniToolBar.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "AddMiniToolBar", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Returns the control's MiniToolBar object.
            return ocx.AddMiniToolBar(name);
        }
         
        ///<summary>
        /// Disables Office 2007 frame drawing on 3rd-party frames.
        ///</summary>
        public virtual void DisableOffice2007FrameHandle(int hWnd)
        {
            // Counterpart of EnableOffice2007FrameHandle, also taking the handle as an int.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "DisableOffice2007FrameHandle", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards the handle to the control.
            ocx.DisableOffice2007FrameHandle(hWnd);

        }
         
        ///<summary>
        /// Adds a custom command bar to the command bars collection.
        ///</summary>
        public virtual void AddCustomBar(XtremeCommandBars.CommandBar commandBar, string name, XtremeCommandBars.XTPBarPosition position)
        {
            // All three arguments go straight to the control. The position is an XTPBarPosition
            // value, the same enum that Add, AddDialogBar and DockToolBar take.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "AddCustomBar", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards commandBar, name and position in that order.
            ocx.AddCustomBar(commandBar, name, position);

        }
         
        ///<summary>
        /// Enables/disables toolbar image composition when in customization mode.
        ///</summary>
        public virtual void EnableToolbarComposition(bool enable)
        {
            // Takes a plain bool and forwards it; the wrapper does not track the current state.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "EnableToolbarComposition", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards enable to the control.
            ocx.EnableToolbarComposition(enable);

        }
         
        ///<summary>
        /// Sets menus to be in all caps or not.
        ///</summary>
        public virtual void SetAllCaps(bool setAllCaps)
        {
            // Calls the control's method rather than setting the IsAllCaps property. Both routes
            // end in the control.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "SetAllCaps", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards setAllCaps to ocx.SetAllCaps.
            ocx.SetAllCaps(setAllCaps);

        }
         
        ///<summary>
        /// Sets Allow frame transparency value.
        ///</summary>
        public virtual void AllowFrameTransparency(bool setAllowTransparency)
        {
            // Method form of the IsAllowFrameTransparency property; it forwards to the control's
            // AllowFrameTransparency method.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "AllowFrameTransparency", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards the flag to the control.
            ocx.AllowFrameTransparency(setAllowTransparency);

        }
         
        ///<summary>
        /// Sets the OfficeSetBackImage of Outlook Frames.
        ///</summary>
        public virtual bool SetOfficeSetBackImage(XtremeCommandBars.XTPBackImage backImage)
        {
            // Returns the control's bool result; the wrapper adds no check of backImage.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "SetOfficeSetBackImage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Forwards backImage and passes the bool result back.
            return ocx.SetOfficeSetBackImage(backImage);
        }
         
        ///<summary>
        /// Shows or hides the TabWorkspace.
        ///</summary>
        public virtual XtremeCommandBars.TabWorkspace ShowTabWorkspace(bool show)
        {
            // The method both changes visibility and returns a TabWorkspace. The TabWorkspace
            // property gives read-only access.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "ShowTabWorkspace", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Forwards show and returns the control's TabWorkspace result.
            return ocx.ShowTabWorkspace(show);
        }
         
        ///<summary>
        /// Adjust Left, Top, Right, or Bottom of Aligned Toolbar.
        ///</summary>
        public virtual void MoveAlignedControl(object control, out int left, out int top, out int right, out int bottom)
        {
            // All four out values come from the control call below. If the guard throws first,
            // none of them is assigned, which C# allows because the method does not return
            // normally.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "MoveAlignedControl", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards control, an untyped object, and receives the four edges through out
            // parameters.
            ocx.MoveAlignedControl(control, out left, out top, out right, out bottom);

        }
         
        ///<summary>
        /// Loads the command bars from a String.
        ///</summary>
        public virtual void LoadStateFromString(string profile, bool restoreControls)
        {
            // Short form that fixes the two extra flags of the control's method at false.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "LoadStateFromString", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Calls the full control method with restoreOptions false and silent false. For
            // example, LoadStateFromString(p, true) behaves like LoadStateFromString(p, true,
            // false, false).
            ocx.LoadStateFromString(profile, restoreControls, false, false);
        }
         
        ///<summary>
        /// Loads the command bars from a String.
        ///</summary>
        public virtual void LoadStateFromString(string profile, bool restoreControls, bool restoreOptions, bool silent)
        {
            // Full overload exposing all four flags of the control's method.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "LoadStateFromString", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Forwards all four arguments in order.
            ocx.LoadStateFromString(profile, restoreControls, restoreOptions, silent);
        }
         
        ///<summary>
        /// Saves the command bars state to a string.
        ///</summary>
        public virtual string SaveStateToString(bool saveControls, bool saveOnlyCustomized)
        {
            // Short form that fixes saveOptions at false. A string saved this way does not ask the
            // control to include options, which matters if it is later loaded with restoreOptions
            // true.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "SaveStateToString", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Calls the three-argument control method with false as the third argument.
            return ocx.SaveStateToString(saveControls, saveOnlyCustomized, false);
        }
         
        ///<summary>
        /// Saves the command bars state to a string.
        ///</summary>
        public virtual string SaveStateToString(bool saveControls, bool saveOnlyCustomized, bool saveOptions)
        {
            // Full overload; its third flag matches restoreOptions on the loading side.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "SaveStateToString", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Forwards all three flags and returns the control's string.
            return ocx.SaveStateToString(saveControls, saveOnlyCustomized, saveOptions);
        }
         
        ///<summary>
        /// Enables/disables customization.
        ///</summary>
        public virtual void EnableCustomization(bool enable)
        {
            // Forwards the flag. The Customization, CustomizationDone and related events relay
            // what happens afterwards.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "EnableCustomization", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards enable to the control.
            ocx.EnableCustomization(enable);

        }
         
        ///<summary>
        /// Enables/disables the reset of confirmation selector.
        ///</summary>
        public virtual void EnableDefaultResetCustomizedToolbarChoice(bool enable, bool defaultYes)
        {
            // Both flags are forwarded as given; the wrapper enforces no relation between them.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "EnableDefaultResetCustomizedToolbarChoice", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards enable and defaultYes in that order.
            ocx.EnableDefaultResetCustomizedToolbarChoice(enable, defaultYes);

        }
         
        ///<summary>
        /// Returns the underlying IDispatch implementation.
        ///</summary>
        public virtual object GetDispatch()
        {
            // Returns the untyped object the control's GetDispatch gives back.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "GetDispatch", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Forwards to ocx.GetDispatch.
            return ocx.GetDispatch();
        }
         
        ///<summary>
        /// Subclasses MDI client window.
        ///</summary>
        public virtual void SetMDIClient(int hWnd)
        {
            // The MDI client handle is passed as an int, like the other handle-taking methods.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "SetMDIClient", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards hWnd to the control.
            ocx.SetMDIClient(hWnd);

        }
         
        ///<summary>
        /// Shuts down all open popups.
        ///</summary>
        public virtual void ClosePopups()
        {
            // Takes no arguments and returns nothing; any effect is inside the control.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "ClosePopups", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards to ocx.ClosePopups.
            ocx.ClosePopups();

        }
         
        ///<summary>
        /// Sets special color values.
        ///</summary>
        public virtual void SetSpecialColor(XtremeCommandBars.XTPColorManagerColor index, uint color)
        {
            // Takes the colour as a raw uint, while GetSpecialColor returns a
            // System.Drawing.Color. A round trip therefore needs a conversion on the caller's
            // side.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "SetSpecialColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards index and the raw colour. SpecialColorChanged is relayed through
            // RaiseOnSpecialColorChanged.
            ocx.SetSpecialColor(index, color);

        }
         
        ///<summary>
        /// Creates a new dialog bar that can be inserted inside a frame.
        ///</summary>
        public virtual XtremeCommandBars.DialogBar AddDialogBar(string name, XtremeCommandBars.XTPBarPosition position)
        {
            // Forwards name and position and returns the new DialogBar.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "AddDialogBar", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Returns the control's DialogBar object.
            return ocx.AddDialogBar(name, position);
        }
         
        ///<summary>
        /// Loads the command bars from a XML formatted string.
        ///</summary>
        public virtual void LoadStateFromXMLString(string profile, string state)
        {
            // Two-argument form that calls the control's three-parameter method with null for the
            // StateOptions slot.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "LoadStateFromXMLString", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Looks up the method on the interface type at run time instead of calling it
            // directly.
            System.Type _type = typeof(XtremeCommandBars._DCommandBars);
            // GetMethod finds the method by name alone, so the lookup relies on _DCommandBars
            // having one method with this name.
            System.Reflection.MethodInfo _method =
                 _type.GetMethod("LoadStateFromXMLString");
            // Argument array in parameter order: profile, state, then null for the options
            // parameter.
            object[] _parameters = 
            {
                profile,
    			state,
    			null};
            // Invokes the method on ocx. Exceptions thrown by the call arrive wrapped in
            // TargetInvocationException, unlike the direct calls elsewhere in the class.
            _method.Invoke(ocx, _parameters);

        }
         
        ///<summary>
        /// Loads the command bars from a XML formatted string.
        ///</summary>
        public virtual void LoadStateFromXMLString(string profile, string state, XtremeCommandBars.StateOptions options)
        {
            // Overload taking a StateOptions object, for example one returned by
            // CreateStateOptions.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "LoadStateFromXMLString", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Direct call with all three arguments; no reflection is involved.
            ocx.LoadStateFromXMLString(profile, state, options);

        }
         
        ///<summary>
        /// Saves the command bars state to a XML formatted string.
        ///</summary>
        public virtual string SaveStateToXMLString(string profile)
        {
            // One-argument form that passes null for the options parameter through reflection,
            // like the LoadStateFromXMLString short form.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "SaveStateToXMLString", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Run-time lookup of SaveStateToXMLString on the interface type.
            System.Type _type = typeof(XtremeCommandBars._DCommandBars);
            System.Reflection.MethodInfo _method =
                 _type.GetMethod("SaveStateToXMLString");
            // The array holds profile and then null for the StateOptions parameter.
            object[] _parameters = 
            {
                profile,
    			null};
            // Invoke returns object, which is cast to string. A null return passes the cast and
            // gives null to the caller.
            return (string)_method.Invoke(ocx, _parameters);
        }
         
        ///<summary>
        /// Saves the command bars state to a XML formatted string.
        ///</summary>
        public virtual string SaveStateToXMLString(string profile, XtremeCommandBars.StateOptions options)
        {
            // Overload taking an explicit StateOptions object.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "SaveStateToXMLString", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Direct call that returns the control's XML string.
            return ocx.SaveStateToXMLString(profile, options);
        }
         
        ///<summary>
        /// Creates a new CommandBarLoadStateOptions object.
        ///</summary>
        public virtual XtremeCommandBars.StateOptions CreateStateOptions()
        {
            // Factory for the StateOptions objects taken by the XML state methods and by
            // DoPropExchange.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "CreateStateOptions", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Returns the new StateOptions object created by the control.
            return ocx.CreateStateOptions();
        }
         
        ///<summary>
        /// Fills data path into a StateOptions object.
        ///</summary>
        public virtual void DoPropExchange(XtremeCommandBars.PropExchange pPX)
        {
            // Short form that supplies null as the options argument through reflection.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "DoPropExchange", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Looks up DoPropExchange on the interface type by name.
            System.Type _type = typeof(XtremeCommandBars._DCommandBars);
            System.Reflection.MethodInfo _method =
                 _type.GetMethod("DoPropExchange");
            // Arguments in order: pPX, then null for options.
            object[] _parameters = 
            {
                pPX,
    			null};
            // Reflection call on ocx. Errors from the control come back wrapped in
            // TargetInvocationException.
            _method.Invoke(ocx, _parameters);

        }
         
        ///<summary>
        /// Fills data path into a StateOptions object.
        ///</summary>
        public virtual void DoPropExchange(XtremeCommandBars.PropExchange pPX, XtremeCommandBars.StateOptions options)
        {
            // Overload passing an explicit StateOptions object.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "DoPropExchange", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Direct call with both arguments.
            ocx.DoPropExchange(pPX, options);

        }
         
        ///<summary>
        /// Deletes all command bars, tabs, panes and clears controls.
        ///</summary>
        public virtual void DeleteAll()
        {
            // Clears command bars, tabs, panes and controls inside the control. Count and any
            // object obtained earlier from the indexer may no longer match afterwards.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "DeleteAll", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards to ocx.DeleteAll.
            ocx.DeleteAll();

        }
         
        ///<summary>
        /// Creates a menu bar command bar that can be inserted inside a frame.
        ///</summary>
        public virtual XtremeCommandBars.CommandBar AddMenuBar(string name)
        {
            // Declared to return CommandBar, while the ActiveMenuBar property returns the MenuBar
            // type.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "AddMenuBar", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Forwards name and returns the control's CommandBar.
            return ocx.AddMenuBar(name);
        }
         
        ///<summary>
        /// Creates a new tab toolbar that can be inserted inside a frame.
        ///</summary>
        public virtual XtremeCommandBars.TabToolBar AddTabToolBar(string name)
        {
            // Forwards name and returns the control's TabToolBar.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "AddTabToolBar", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Returns the TabToolBar object created by the control.
            return ocx.AddTabToolBar(name);
        }
         
        ///<summary>
        /// Creates a new ribbon bar.
        ///</summary>
        public virtual XtremeCommandBars.RibbonBar AddRibbonBar(string name)
        {
            // Forwards name and returns the control's RibbonBar.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "AddRibbonBar", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Returns the RibbonBar object created by the control.
            return ocx.AddRibbonBar(name);
        }
         
        ///<summary>
        /// Attach to an existing frame window.
        ///</summary>
        public virtual void AttachToWindow(int hWnd)
        {
            // The frame's window handle is passed as an int.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "AttachToWindow", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards hWnd to ocx.AttachToWindow.
            ocx.AttachToWindow(hWnd);

        }
         
        ///<summary>
        /// Shows the customization dialog.
        ///</summary>
        public virtual void ShowCustomizeDialog(int activeTab)
        {
            // activeTab is forwarded unchecked; valid values are up to the control.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "ShowCustomizeDialog", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards the tab number to the control.
            ocx.ShowCustomizeDialog(activeTab);

        }
         
        ///<summary>
        /// Enables Office 2007 framing of command bars.
        ///</summary>
        public virtual void EnableOffice2007Frame(bool enable)
        {
            // Turns framing on or off with one flag; the frame-handle methods above act on a given
            // window instead.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "EnableOffice2007Frame", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards enable to the control.
            ocx.EnableOffice2007Frame(enable);

        }
         
        ///<summary>
        /// Enables command bar action (keyboard shortcuts, menu animations,...)
///</summary>
        public virtual void EnableActions()
        {
            // Takes no arguments. The Actions property gives access to the actions object this
            // call relates to.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "EnableActions", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards to ocx.EnableActions.
            ocx.EnableActions();

        }
         
        ///<summary>
        /// Gets an enumerator for iterating over the contents of the collecti	on.
        ///</summary>
        public virtual System.Collections.IEnumerator GetEnumerator()
        {
            // The class implements IEnumerable through this method, so a foreach over the wrapper
            // before the interfaces are attached throws here on the first iteration.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "GetEnumerator", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Returns the control's own enumerator. Its element type is whatever the control
            // yields, typed only as object.
            return ocx.GetEnumerator();
        }
         
        ///<summary>
        /// Creates a new command bar that can be inserted inside a frame.
        ///</summary>
        public virtual XtremeCommandBars.CommandBar Add(string name, XtremeCommandBars.XTPBarPosition position)
        {
            // Creates a bar with a name and a dock position in one call, unlike CreateCommandBar
            // followed by AddCustomBar.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "Add", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Forwards name and position and returns the new CommandBar.
            return ocx.Add(name, position);
        }
         
        ///<summary>
        /// Adds the icons from an image list object.
        ///</summary>
        public virtual void AddImageList(object imageList)
        {
            // imageList is typed object and goes unchecked to the control, so a wrong kind of
            // object is reported by the control, not by the wrapper.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "AddImageList", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards imageList to ocx.AddImageList.
            ocx.AddImageList(imageList);

        }
         
        ///<summary>
        /// Retrieves the frame client area in pixels.
        ///</summary>
        public virtual void GetClientRect(out int left, out int top, out int right, out int bottom)
        {
            // The four edges come back through out parameters filled by the control call.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "GetClientRect", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards to ocx.GetClientRect.
            ocx.GetClientRect(out left, out top, out right, out bottom);

        }
         
        ///<summary>
        /// Recalculate command bars layout.
        ///</summary>
        public virtual void RecalcLayout()
        {
            // Takes no arguments; the layout work happens inside the control.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "RecalcLayout", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards to ocx.RecalcLayout.
            ocx.RecalcLayout();

        }
         
        ///<summary>
        /// Adds an icon from an icon handle.
        ///</summary>
        public virtual void AddIconHandle(int icon, int command, int imageState, bool alpha)
        {
            // All four values, including the icon handle as an int, go to the control unchanged.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "AddIconHandle", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards icon, command, imageState and alpha in that order.
            ocx.AddIconHandle(icon, command, imageState, alpha);

        }
         
        ///<summary>
        /// Saves the command bars state to the registry.
        ///</summary>
        public virtual void SaveCommandBars()
        {
            // No-argument form that passes all three optional parameters as omitted.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "SaveCommandBars", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Reflection lookup of SaveCommandBars on the interface type.
            System.Type _type = typeof(XtremeCommandBars._DCommandBars);
            System.Reflection.MethodInfo _method =
                 _type.GetMethod("SaveCommandBars");
            // Missing.Value in each slot asks COM interop to treat registryKey, appName and
            // section as not supplied, which is different from passing null.
            object[] _parameters = 
            {
                System.Reflection.Missing.Value,
    			System.Reflection.Missing.Value,
    			System.Reflection.Missing.Value};
            // Invokes with the three omitted arguments; errors arrive wrapped in
            // TargetInvocationException.
            _method.Invoke(ocx, _parameters);

        }
         
        ///<summary>
        /// Saves the command bars state to the registry.
        ///</summary>
        public virtual void SaveCommandBars(object registryKey, object appName, object section)
        {
            // Explicit form; each argument is typed object and forwarded as given.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "SaveCommandBars", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Direct call; a null here is passed as null, not as an omitted argument.
            ocx.SaveCommandBars(registryKey, appName, section);

        }
         
        ///<summary>
        /// Loads all command bars from the registry.
        ///</summary>
        public virtual void LoadCommandBars()
        {
            // No-argument form that omits all three parameters, matching SaveCommandBars().
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "LoadCommandBars", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Reflection lookup of LoadCommandBars by name.
            System.Type _type = typeof(XtremeCommandBars._DCommandBars);
            System.Reflection.MethodInfo _method =
                 _type.GetMethod("LoadCommandBars");
            // Three Missing.Value entries, one for each optional parameter.
            object[] _parameters = 
            {
                System.Reflection.Missing.Value,
    			System.Reflection.Missing.Value,
    			System.Reflection.Missing.Value};
            // Invokes the method on ocx with the omitted arguments.
            _method.Invoke(ocx, _parameters);

        }
         
        ///<summary>
        /// Loads all command bars from the registry.
        ///</summary>
        public virtual void LoadCommandBars(object registryKey, object appName, object section)
        {
            // Explicit form mirroring SaveCommandBars(registryKey, appName, section).
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "LoadCommandBars", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards the three object arguments directly.
            ocx.LoadCommandBars(registryKey, appName, section);

        }
         
        ///<summary>
        /// Loads all command bars from a resource (or a file).
        ///</summary>
        public virtual void LoadDesignerBars()
        {
            // No-argument form that omits both parameters of the control's method.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "LoadDesignerBars", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Run-time lookup of LoadDesignerBars on the interface.
            System.Type _type = typeof(XtremeCommandBars._DCommandBars);
            System.Reflection.MethodInfo _method =
                 _type.GetMethod("LoadDesignerBars");
            // Two Missing.Value entries, for the file or resource and for the instance.
            object[] _parameters = 
            {
                System.Reflection.Missing.Value,
    			System.Reflection.Missing.Value};
            // Reflection call on ocx; control errors come back wrapped in
            // TargetInvocationException.
            _method.Invoke(ocx, _parameters);

        }
         
        ///<summary>
        /// Loads all command bars from a resource (or a file).
        ///</summary>
        public virtual void LoadDesignerBars(object fileNameOrResource, object instance)
        {
            // Explicit form; both arguments are untyped and forwarded as given.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "LoadDesignerBars", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Direct call with fileNameOrResource and instance.
            ocx.LoadDesignerBars(fileNameOrResource, instance);

        }
         
        ///<summary>
        /// Retrieves a control given its unique ID.
        ///</summary>
        public virtual XtremeCommandBars.CommandBarControl FindControl()
        {
            // No-argument form that leaves type, id, visible and recursive all omitted.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "FindControl", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Reflection lookup of FindControl on the interface type.
            System.Type _type = typeof(XtremeCommandBars._DCommandBars);
            System.Reflection.MethodInfo _method =
                 _type.GetMethod("FindControl");
            // Four Missing.Value entries, in the order type, id, visible, recursive.
            object[] _parameters = 
            {
                System.Reflection.Missing.Value,
    			System.Reflection.Missing.Value,
    			System.Reflection.Missing.Value,
    			System.Reflection.Missing.Value};
            // Casts the object from Invoke to CommandBarControl. When the control finds nothing
            // and returns null, the cast yields null instead of throwing.
            return (XtremeCommandBars.CommandBarControl)_method.Invoke(ocx, _parameters);
        }
         
        ///<summary>
        /// Retrieves a control given its unique ID.
        ///</summary>
        public virtual XtremeCommandBars.CommandBarControl FindControl(object type, object id, object visible, object recursive)
        {
            // Explicit form; all four criteria are untyped objects passed through.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "FindControl", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Direct call that returns the control's CommandBarControl or null.
            return ocx.FindControl(type, id, visible, recursive);
        }
        
        ///<summary>
        /// Invokes an 'about' dialog box.
        ///</summary>
        public virtual void AboutBox()
        {
            // This is the method registered as the about-box delegate in the constructor, so the
            // same null guard applies when it runs through that path.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "AboutBox", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards to ocx.AboutBox.
            ocx.AboutBox();

        }
         
        ///<summary>
        /// DockToolBar in disired area of frame
        ///</summary>
        public virtual void DockToolBar(XtremeCommandBars.CommandBar toolBar, int x, int y, XtremeCommandBars.XTPBarPosition position)
        {
            // x and y are forwarded with the position; the wrapper does no coordinate conversion.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "DockToolBar", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            // Forwards toolBar, x, y and position in that order.
            ocx.DockToolBar(toolBar, x, y, position);

        }
         
        ///<summary>
        /// Retrieves special color values.
        ///</summary>
        public virtual System.Drawing.Color GetSpecialColor(XtremeCommandBars.XTPColorManagerColor index)
        {
            // Returns a Color rather than the raw value that SetSpecialColor takes.
            if (ocx == null) 
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException(
                                        "GetSpecialColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            
            // Reads the raw colour from the control and converts it with the base class's
            // GetColorFromOleColor before returning.
            return GetColorFromOleColor(ocx.GetSpecialColor(index));
        }
        
        #endregion
              
        #region ActiveX Control interface
		/// <summary>
		/// Creates event sink of the ActiveX control and connects the sink to the ActiveX control.
		/// </summary>
		protected override void CreateSink()
		{
			// Any exception while building the sink or the cookie is swallowed. The control stays
			// usable, but none of the events below is raised through this connection.
			try
			{
				// Create an instance of the event sink class and start tracking events.
				eventMulticaster = new AxCommandBarsEventMulticaster(this);
				// Connects eventMulticaster to the control for the _DCommandBarsEvents interface.
				// ocx must already be set by AttachInterfaces for this to reach the right object.
				cookie = new CommandBarsStandIn.ActiveXHost.ConnectionPointCookie(ocx,  eventMulticaster, typeof(XtremeCommandBars._DCommandBarsEvents));
			}
			catch (System.Exception)
			{
			}
		}
        /// <summary>
        /// Disconnects the event sink from the ActiveX control.
        /// </summary>
        protected override void DetachSink()
        {
			// Failures in Disconnect, including a cookie that was never created, are caught and
			// ignored, so detaching never throws from here.
			try
			{
				// Stop tracking ActiveX control events.
				cookie.Disconnect();
			}
			catch (System.Exception)
			{
			}

        }
		
		
		/// <summary>
		/// Creates managed (RCW) interfaces to the underlying ActiveX control.
		/// </summary>
		protected override void AttachInterfaces() 
		{  
			// A failed cast is swallowed, and ocx keeps its previous value, which is null the
			// first time. Every public member then raises InvalidActiveXStateException.
			try
			{
				// Create the RCW wrapper on top of the ActiveX control.
				ocx = (XtremeCommandBars._DCommandBars)GetOcx();
			}
			catch (System.Exception)
			{
			}
		}
        #endregion
        #region ActiveXControlEventHandlers
        /// <summary>
        /// The RaiseOn methods are internal entry points that relay a call to the public event of
        /// the same name. The sender is passed through as received, not replaced with this wrapper.
        /// </summary>
        internal void RaiseOnExecute(object sender, _DCommandBarsEvents_ExecuteEvent e)
        {

            // With no subscribers the call does nothing. The event args object is handed on as is,
            // so handlers that set values on it act on the caller's object.
            if (Execute != null)
                Execute(sender, e);
        }
        
        /// <summary>
        /// Relays to UpdateEvent. That event name carries an Event suffix, and this method follows
        /// it.
        /// </summary>
        internal void RaiseOnUpdateEvent(object sender, _DCommandBarsEvents_UpdateEvent e)
        {

            // Skipped when nobody has subscribed to UpdateEvent.
            if (UpdateEvent != null)
                UpdateEvent(sender, e);
        }
        
        /// <summary>
        /// Relays plain EventArgs to ResizeEvent.
        /// </summary>
        internal void RaiseOnResizeEvent(object sender, System.EventArgs e)
        {

            // No-op without ResizeEvent subscribers.
            if (ResizeEvent != null)
                ResizeEvent(sender, e);
        }
        
        /// <summary>
        /// Relays to GetClientBordersWidth. Any values the handlers place on e stay on that same
        /// object for the caller to read.
        /// </summary>
        internal void RaiseOnGetClientBordersWidth(object sender, _DCommandBarsEvents_GetClientBordersWidthEvent e)
        {

            // Skipped when there are no handlers, leaving e as it came in.
            if (GetClientBordersWidth != null)
                GetClientBordersWidth(sender, e);
        }
        
        /// <summary>
        /// Relays to ControlSelected with the typed args unchanged.
        /// </summary>
        internal void RaiseOnControlSelected(object sender, _DCommandBarsEvents_ControlSelectedEvent e)
        {

            if (ControlSelected != null)
                ControlSelected(sender, e);
        }
        
        /// <summary>
        /// Relays to InitCommandsPopup.
        /// </summary>
        internal void RaiseOnInitCommandsPopup(object sender, _DCommandBarsEvents_InitCommandsPopupEvent e)
        {

            // Handlers see the same args object the caller passed in.
            if (InitCommandsPopup != null)
                InitCommandsPopup(sender, e);
        }
        
        /// <summary>
        /// Relays to ResizeClient, which is separate from ResizeEvent and takes its own args type.
        /// </summary>
        internal void RaiseOnResizeClient(object sender, _DCommandBarsEvents_ResizeClientEvent e)
        {

            if (ResizeClient != null)
                ResizeClient(sender, e);
        }
        
        /// <summary>
        /// Relays plain EventArgs to SpecialColorChanged.
        /// </summary>
        internal void RaiseOnSpecialColorChanged(object sender, System.EventArgs e)
        {

            if (SpecialColorChanged != null)
                SpecialColorChanged(sender, e);
        }
        
        /// <summary>
        /// Relays to RepositionAlignedControls.
        /// </summary>
        internal void RaiseOnRepositionAlignedControls(object sender, _DCommandBarsEvents_RepositionAlignedControlsEvent e)
        {

            if (RepositionAlignedControls != null)
                RepositionAlignedControls(sender, e);
        }
        
        /// <summary>
        /// Relays to Customization.
        /// </summary>
        internal void RaiseOnCustomization(object sender, _DCommandBarsEvents_CustomizationEvent e)
        {

            if (Customization != null)
                Customization(sender, e);
        }
        
        /// <summary>
        /// Relays to ToolBarVisibleChanged.
        /// </summary>
        internal void RaiseOnToolBarVisibleChanged(object sender, _DCommandBarsEvents_ToolBarVisibleChangedEvent e)
        {

            if (ToolBarVisibleChanged != null)
                ToolBarVisibleChanged(sender, e);
        }
        
        /// <summary>
        /// Relays to ControlRButtonUp.
        /// </summary>
        internal void RaiseOnControlRButtonUp(object sender, _DCommandBarsEvents_ControlRButtonUpEvent e)
        {

            if (ControlRButtonUp != null)
                ControlRButtonUp(sender, e);
        }
        
        /// <summary>
        /// Relays plain EventArgs to CustomizationDone.
        /// </summary>
        internal void RaiseOnCustomizationDone(object sender, System.EventArgs e)
        {

            if (CustomizationDone != null)
                CustomizationDone(sender, e);
        }
        
        /// <summary>
        /// Relays to CommandBarKeyDown.
        /// </summary>
        internal void RaiseOnCommandBarKeyDown(object sender, _DCommandBarsEvents_CommandBarKeyDownEvent e)
        {

            if (CommandBarKeyDown != null)
                CommandBarKeyDown(sender, e);
        }
        
        /// <summary>
        /// Relays to ToolBarContextMenu.
        /// </summary>
        internal void RaiseOnToolBarContextMenu(object sender, _DCommandBarsEvents_ToolBarContextMenuEvent e)
        {

            if (ToolBarContextMenu != null)
                ToolBarContextMenu(sender, e);
        }
        
        /// <summary>
        /// Relays to TrackingModeChanged; the TrackingMode property can be read inside a handler.
        /// </summary>
        internal void RaiseOnTrackingModeChanged(object sender, _DCommandBarsEvents_TrackingModeChangedEvent e)
        {

            if (TrackingModeChanged != null)
                TrackingModeChanged(sender, e);
        }
        
        /// <summary>
        /// Relays to CustomizationResetToolBar.
        /// </summary>
        internal void RaiseOnCustomizationResetToolBar(object sender, _DCommandBarsEvents_CustomizationResetToolBarEvent e)
        {

            if (CustomizationResetToolBar != null)
                CustomizationResetToolBar(sender, e);
        }
        
        /// <summary>
        /// Relays to CustomizationAddToolBar.
        /// </summary>
        internal void RaiseOnCustomizationAddToolBar(object sender, _DCommandBarsEvents_CustomizationAddToolBarEvent e)
        {

            if (CustomizationAddToolBar != null)
                CustomizationAddToolBar(sender, e);
        }
        
        /// <summary>
        /// Relays to CustomizationDeleteToolBar.
        /// </summary>
        internal void RaiseOnCustomizationDeleteToolBar(object sender, _DCommandBarsEvents_CustomizationDeleteToolBarEvent e)
        {

            if (CustomizationDeleteToolBar != null)
                CustomizationDeleteToolBar(sender, e);
        }
        
        /// <summary>
        /// Relays to ControlNotify.
        /// </summary>
        internal void RaiseOnControlNotify(object sender, _DCommandBarsEvents_ControlNotifyEvent e)
        {

            if (ControlNotify != null)
                ControlNotify(sender, e);
        }
        
        /// <summary>
        /// Relays to GetActiveDocumentID; handlers get the same args object the caller reads
        /// afterwards.
        /// </summary>
        internal void RaiseOnGetActiveDocumentID(object sender, _DCommandBarsEvents_GetActiveDocumentIDEvent e)
        {

            // Without subscribers, e goes back to the caller untouched.
            if (GetActiveDocumentID != null)
                GetActiveDocumentID(sender, e);
        }
        
        /// <summary>
        /// Relays plain EventArgs to CustomizationResetAll.
        /// </summary>
        internal void RaiseOnCustomizationResetAll(object sender, System.EventArgs e)
        {

            if (CustomizationResetAll != null)
                CustomizationResetAll(sender, e);
        }
        
        /// <summary>
        /// Relays to MessageBarClosed.
        /// </summary>
        internal void RaiseOnMessageBarClosed(object sender, _DCommandBarsEvents_MessageBarClosedEvent e)
        {

            if (MessageBarClosed != null)
                MessageBarClosed(sender, e);
        }
        
        /// <summary>
        /// Relays to OLEStartDrag, the start of a drag that OLEDrag can begin.
        /// </summary>
        internal void RaiseOnOLEStartDrag(object sender, _DCommandBarsEvents_OLEStartDragEvent e)
        {

            if (OLEStartDrag != null)
                OLEStartDrag(sender, e);
        }
        
        /// <summary>
        /// Relays to OLECompleteDrag.
        /// </summary>
        internal void RaiseOnOLECompleteDrag(object sender, _DCommandBarsEvents_OLECompleteDragEvent e)
        {

            if (OLECompleteDrag != null)
                OLECompleteDrag(sender, e);
        }
        
        /// <summary>
        /// Relays plain EventArgs to ReCreated, the last event relay in the class.
        /// </summary>
        internal void RaiseOnReCreated(object sender, System.EventArgs e)
        {

            // No-op without ReCreated subscribers.
            if (ReCreated != null)
                ReCreated(sender, e);
        }
		#endregion
   }
}

#pragma warning restore 1591
