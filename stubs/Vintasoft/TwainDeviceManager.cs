// Stand-in for Vintasoft.Twain (TWAIN device manager, licence registration, logging): no TWAIN driver exists here, so the
// device manager offers one device, a "file scanner" whose pages are the image files named by the environment variable
// TWAIN_SCANNER_PAGES (files or folders, separated by the path separator: ';' on Windows, ':' elsewhere).
using System;
using System.Collections.Generic;
using System.IO;

namespace Vintasoft.Twain
{
    public enum DeviceManagerState { NotOpen, Opened }
    public enum CountryCode { USA, Germany, Spain, France, Italy, Portugal, Russia }
    public enum LanguageType { USA, German, SpainSpanish, French, Italian, PortugueseIMB, Russian }
    public enum DebugLevel { Min, Max }

    /// <summary>Registration of the SDK: nothing to register with the stand-in.</summary>
    public class TwainGlobalSettings
    {
        public void Register(string companyName, string email, string serialNumber)
        {
        }
    }

    /// <summary>Log of the TWAIN calls: one line per event, appended to the file given to EnableDebugging.</summary>
    public static class TwainEnvironment
    {
        private static string fileLog;

        public static bool IsDebuggingEnabled { get { return fileLog != null; } }
        public static DebugLevel DebugLevel { get; set; }

        public static void EnableDebugging(string logFilePath)
        {
            fileLog = logFilePath;
        }

        public static void DisableDebugging()
        {
            fileLog = null;
        }

        internal static void Log(string riga)
        {
            if (fileLog != null)
                File.AppendAllText(fileLog, DateTime.Now.ToString("s") + " " + riga + Environment.NewLine);
        }
    }

    public class TwainException : Exception
    {
        public TwainException(string message) : base(message) { }
    }

    public class TwainDeviceManagerException : TwainException
    {
        public TwainDeviceManagerException(string message) : base(message) { }
    }

    public class TwainDeviceCapabilityException : TwainException
    {
        public TwainDeviceCapabilityException(string message) : base(message) { }
    }

    public class DeviceManager : IDisposable
    {
        /// <summary>The setting that names the pages of the file scanner.</summary>
        public const string PagesVariable = "TWAIN_SCANNER_PAGES";

        public DeviceManager(object owner)
        {
            Devices = new DeviceCollection();
        }

        public DeviceManagerState State { get; private set; }
        public bool IsTwain2Compatible { get; set; }
        /// <summary>The stand-in's device manager is there with either TWAIN version.</summary>
        public bool IsTwainAvailable { get { return true; } }
        public DeviceCollection Devices { get; private set; }
        public Device DefaultDevice { get { return Devices.Count > 0 ? Devices[0] : null; } }

        /// <summary>Opens the manager: the file scanner is there when the setting names at least one path.</summary>
        public void Open()
        {
            Devices = new DeviceCollection();
            string pagine = Environment.GetEnvironmentVariable(PagesVariable);
            if (!string.IsNullOrEmpty(pagine))
                Devices.Add(new Device("File scanner", pagine.Split(new[] { Path.PathSeparator }, StringSplitOptions.RemoveEmptyEntries)));
            State = DeviceManagerState.Opened;
            TwainEnvironment.Log("DeviceManager.Open: " + Devices.Count + " device(s)");
        }

        public void Close()
        {
            State = DeviceManagerState.NotOpen;
        }

        public void Dispose()
        {
            Close();
        }
    }

    public class DeviceCollection : List<Device>
    {
        public Device Find(string deviceName)
        {
            return base.Find(d => d.Info.ProductName == deviceName);
        }
    }
}
