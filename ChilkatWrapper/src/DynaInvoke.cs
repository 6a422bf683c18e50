using System;
using System.Collections.Generic;
using System.Reflection;

namespace ChilkatWrapper
{
	public class DynaClassInfo
	{
		public Type type;
		public Object ClassObject;

		public DynaClassInfo (Type t, Object c)
		{
			type = t;
			ClassObject = c;
		}
	}

	/// <summary>
	/// Carica l'assembly di Chilkat dal suo percorso e ne chiama le classi per riflessione
	/// </summary>
	public static class DynaInvoke
	{
		private static Dictionary<string, Assembly> _assemblyReferences = new Dictionary<string, Assembly> ();

		/// <summary>
		/// Errore dell'ultimo caricamento non riuscito
		/// </summary>
		public static string LastError = "";

		/// <summary>
		/// Crea un nuovo oggetto della classe Chilkat.className dell'assembly in pathAssembly; null se non riesce
		/// </summary>
		public static DynaClassInfo GetClassReference (string pathAssembly, string className)
		{
			try {
				Assembly assembly;
				lock (_assemblyReferences) {
					if (!_assemblyReferences.TryGetValue (pathAssembly, out assembly)) {
						assembly = Assembly.LoadFrom (pathAssembly);
						_assemblyReferences.Add (pathAssembly, assembly);
					}
				}
				Type type = assembly.GetType ("Chilkat." + className, true);
				return new DynaClassInfo (type, Activator.CreateInstance (type));
			} catch (Exception ex) {
				LastError = ex.Message;
				return null;
			}
		}

		public static Object InvokeMethod (DynaClassInfo ci, string methodName, Object[] args)
		{
			return ci.type.InvokeMember (methodName, BindingFlags.Public | BindingFlags.Instance | BindingFlags.InvokeMethod, null, ci.ClassObject, args);
		}

		public static Object InvokeGetProperty (DynaClassInfo ci, string propertyName)
		{
			return ci.type.InvokeMember (propertyName, BindingFlags.Public | BindingFlags.Instance | BindingFlags.GetProperty, null, ci.ClassObject, null);
		}

		public static void InvokeSetProperty (DynaClassInfo ci, string propertyName, Object value)
		{
			ci.type.InvokeMember (propertyName, BindingFlags.Public | BindingFlags.Instance | BindingFlags.SetProperty, null, ci.ClassObject, new Object[] { value });
		}
	}
}
