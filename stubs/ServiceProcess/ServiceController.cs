// Stand-in for System.ServiceProcess.ServiceController (Windows services): this machine has no Windows service manager, so every
// service is one that is not installed, and the calls fail as Windows fails them for such a service (InvalidOperationException).
// Mono's own ServiceController throws NotImplementedException instead, which the callers do not expect.
using System;

namespace System.ServiceProcess
{
    public enum ServiceControllerStatus
    {
        Stopped = 1,
        StartPending = 2,
        StopPending = 3,
        Running = 4,
        ContinuePending = 5,
        PausePending = 6,
        Paused = 7
    }

    public class ServiceController : IDisposable
    {
        private readonly string serviceName;

        public ServiceController(string name)
        {
            serviceName = name;
        }

        public ServiceControllerStatus Status { get { throw NonInstallato(); } }

        public void Start() { throw NonInstallato(); }

        public void Stop() { throw NonInstallato(); }

        public void Refresh() { }

        public void WaitForStatus(ServiceControllerStatus desiredStatus, TimeSpan timeout) { throw NonInstallato(); }

        public void ExecuteCommand(int command) { throw NonInstallato(); }

        public void Dispose() { }

        private InvalidOperationException NonInstallato()
        {
            return new InvalidOperationException("Service " + serviceName + " was not found on computer '.'.");
        }
    }
}
