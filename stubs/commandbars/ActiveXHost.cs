// Stand-in for the ribbon ActiveX control, which can't be had here: the host control that AxCommandBars (001) derives
// from in place of System.Windows.Forms.AxHost, which needs COM and does not run on Mono. Like AxHost it creates the
// control registered for its CLSID, here the managed class that carries that CLSID as its Guid, and connects the
// wrapper's event sink to the control's connection point.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Windows.Forms;

namespace CommandBarsStandIn
{
	// What the host hands to the control it created, in place of IOleObject.SetClientSite and Close.
	public interface IHostedControl
	{
		void SetClientSite(Control site);
		void Close();
	}

	public class ActiveXHost : Control, ISupportInitialize
	{
		private readonly Guid clsid;
		private object instance;
		private AboutBoxDelegate aboutBoxDelegate;
		private AxHost.State ocxState;
		private bool initializing;

		protected ActiveXHost(string clsid)
		{
			this.clsid = new Guid(clsid);
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public AxHost.State OcxState
		{
			get { return ocxState; }
			set { ocxState = value; }
		}

		// As AxHost's, whose own is protected to classes derived from AxHost.
		protected delegate void AboutBoxDelegate();

		protected void SetAboutBoxDelegate(AboutBoxDelegate d)
		{
			aboutBoxDelegate = d;
		}

		public void ShowAboutBox()
		{
			if (aboutBoxDelegate != null)
				aboutBoxDelegate();
		}

		// As AxHost's, which is protected to classes derived from AxHost.
		protected static Color GetColorFromOleColor(uint color)
		{
			return ColorTranslator.FromOle(unchecked((int)color));
		}

		public object GetOcx()
		{
			return instance;
		}

		protected virtual void AttachInterfaces()
		{
		}

		protected virtual void CreateSink()
		{
		}

		protected virtual void DetachSink()
		{
		}

		public void BeginInit()
		{
			initializing = true;
		}

		public void EndInit()
		{
			initializing = false;
			CreateInstance();
		}

		protected override void OnParentChanged(EventArgs e)
		{
			base.OnParentChanged(e);
			if (!initializing && Parent != null)
				CreateInstance();
		}

		protected override void OnHandleCreated(EventArgs e)
		{
			base.OnHandleCreated(e);
			if (!initializing)
				CreateInstance();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && instance != null)
			{
				DetachSink();
				IHostedControl hosted = instance as IHostedControl;
				instance = null;
				if (hosted != null)
					hosted.Close();
			}
			base.Dispose(disposing);
		}

		// Creates the control the way CoCreateInstance would, sites it on this host, then lets the wrapper take its
		// interfaces and connect its event sink.
		private void CreateInstance()
		{
			if (instance != null || IsDisposed)
				return;
			instance = Activator.CreateInstance(FindClass(clsid));
			IHostedControl hosted = instance as IHostedControl;
			if (hosted != null)
				hosted.SetClientSite(this);
			AttachInterfaces();
			CreateSink();
		}

		// The class registered for the CLSID: a class in the loaded assemblies, not an import of a COM class, whose
		// Guid is the CLSID.
		private static Type FindClass(Guid clsid)
		{
			foreach (Assembly assembly in AppDomain.CurrentDomain.GetAssemblies())
			{
				Type[] types;
				try { types = assembly.GetTypes(); }
				catch (ReflectionTypeLoadException e) { types = e.Types; }
				foreach (Type type in types)
				{
					if (type != null && type.IsClass && !type.IsAbstract && !type.IsImport
						&& Attribute.IsDefined(type, typeof(GuidAttribute), false) && type.GUID == clsid)
						return type;
				}
			}
			throw new COMException("Class not registered", unchecked((int)0x80040154));
		}

		// Connects a sink to the connection point of the source for the event interface, as AxHost.ConnectionPointCookie.
		public class ConnectionPointCookie
		{
			private IConnectionPoint connectionPoint;
			private int cookie;

			public ConnectionPointCookie(object source, object sink, Type eventInterface)
			{
				if (!eventInterface.IsInstanceOfType(sink))
					throw new InvalidCastException("The sink does not implement " + eventInterface.Name + ".");
				IConnectionPointContainer container = source as IConnectionPointContainer;
				if (container == null)
					throw new InvalidCastException("The source has no connection points.");
				Guid iid = eventInterface.GUID;
				container.FindConnectionPoint(ref iid, out connectionPoint);
				connectionPoint.Advise(sink, out cookie);
			}

			public void Disconnect()
			{
				if (connectionPoint != null)
				{
					connectionPoint.Unadvise(cookie);
					connectionPoint = null;
				}
			}
		}
	}

	// A connection point for the event interface T: the sinks advised to it, by cookie.
	public class ConnectionPoint<T> : IConnectionPoint where T : class
	{
		private readonly IConnectionPointContainer container;
		private readonly SortedDictionary<int, T> sinks = new SortedDictionary<int, T>();
		private int lastCookie;

		public ConnectionPoint(IConnectionPointContainer container)
		{
			this.container = container;
		}

		public T[] Sinks
		{
			get { return new List<T>(sinks.Values).ToArray(); }
		}

		public void GetConnectionInterface(out Guid pIID)
		{
			pIID = typeof(T).GUID;
		}

		public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC)
		{
			ppCPC = container;
		}

		public void Advise(object pUnkSink, out int pdwCookie)
		{
			T sink = pUnkSink as T;
			if (sink == null)
				throw new InvalidCastException("The sink does not implement " + typeof(T).Name + ".");
			pdwCookie = ++lastCookie;
			sinks.Add(pdwCookie, sink);
		}

		public void Unadvise(int dwCookie)
		{
			sinks.Remove(dwCookie);
		}

		public void EnumConnections(out IEnumConnections ppEnum)
		{
			throw new NotImplementedException();
		}
	}
}
