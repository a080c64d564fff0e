using System;
using System.Reflection;
using System.Runtime.InteropServices;

namespace XtremeCommandBars
{
	// A managed class, not [ComImport]: Mono has no ole32 to create a COM class, and a call through a
	// [ComImport] class aborts the runtime in cominterop. As COM would, it creates the implementation
	// registered for its CLSID and forwards each member to it.
	[Guid("3946CA15-0161-4DE9-9FC6-0A306B24704C"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class CommandBarsGlobalSettingsClass : ICommandBarsGlobalSettings, CommandBarsGlobalSettings
	{
		private readonly ICommandBarsGlobalSettings impl = (ICommandBarsGlobalSettings)ClassRegistry.CreateInstance(typeof(CommandBarsGlobalSettingsClass), typeof(ICommandBarsGlobalSettings));

		public virtual PropExchange CreatePropExchange()
		{
			return impl.CreatePropExchange();
		}

		public virtual ResourceImages ResourceImages
		{
			get { return impl.ResourceImages; }
		}
	}

	internal static class ClassRegistry
	{
		// The class registered for coClass' CLSID: the first type in the loaded assemblies, other than
		// coClass itself, that carries the same Guid and implements the interface.
		internal static object CreateInstance(Type coClass, Type interfaceType)
		{
			foreach (Assembly assembly in AppDomain.CurrentDomain.GetAssemblies())
			{
				Type[] types;
				try { types = assembly.GetTypes(); }
				catch (ReflectionTypeLoadException e) { types = e.Types; }
				foreach (Type type in types)
				{
					if (type != null && type != coClass && type.IsClass && interfaceType.IsAssignableFrom(type)
						&& Attribute.IsDefined(type, typeof(GuidAttribute), false) && type.GUID == coClass.GUID)
						return Activator.CreateInstance(type);
				}
			}
			throw new COMException("Class not registered", unchecked((int)0x80040154));
		}
	}
}
