// Stand-in for the Visual Studio Tools for Office runtime of an Outlook add-in (Microsoft.Office.Tools.Outlook, .Ribbon): the host
// (Outlook) creates the add-in with a Factory and itself as service provider, calls Initialize and FinishInitialization (the add-in's
// ribbons are created and loaded, Startup is raised) and OnShutdown; the ribbons' buttons are pressed with PerformClick.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using Microsoft.Office.Tools.Ribbon;

namespace Microsoft.Office.Tools.Outlook
{
    public class Factory
    {
        private readonly RibbonFactory ribbonFactory = new RibbonFactory();

        public RibbonFactory GetRibbonFactory()
        {
            return ribbonFactory;
        }
    }

    public interface IFormRegion
    {
    }

    public class FormRegionCollectionBase : ReadOnlyCollection<IFormRegion>
    {
        public FormRegionCollectionBase(IList<IFormRegion> list) : base(list)
        {
        }
    }

    public abstract class OutlookAddInBase
    {
        private readonly Factory factory;
        private readonly IServiceProvider serviceProvider;

        protected OutlookAddInBase(Factory factory, IServiceProvider serviceProvider)
        {
            this.factory = factory;
            this.serviceProvider = serviceProvider;
        }

        public event EventHandler Startup;
        public event EventHandler Shutdown;

        /// <summary>The add-in's ribbons, once FinishInitialization has created them.</summary>
        public IList<RibbonBase> Ribbons
        {
            get { return factory.GetRibbonFactory().Ribbons; }
        }

        /// <summary>An object of the host (the Outlook Application), asked of the host's service provider.</summary>
        protected T GetHostItem<T>(Type type, string cookie)
        {
            return (T)serviceProvider.GetService(type);
        }

        public virtual void Initialize()
        {
        }

        /// <summary>Creates and loads the ribbons, then raises Startup.</summary>
        public virtual void FinishInitialization()
        {
            foreach (RibbonBase ribbon in CreateRibbonObjects())
                ribbon.OnLoad();
            OnStartup();
        }

        public void OnShutdown()
        {
            if (Shutdown != null) Shutdown(this, EventArgs.Empty);
        }

        protected virtual void OnStartup()
        {
            if (Startup != null) Startup(this, EventArgs.Empty);
        }

        /// <summary>One object of each ribbon class of the add-in's assembly.</summary>
        protected virtual RibbonBase[] CreateRibbonObjects()
        {
            return GetType().Assembly.GetTypes()
                .Where(t => typeof(RibbonBase).IsAssignableFrom(t) && !t.IsAbstract && t.GetConstructor(Type.EmptyTypes) != null)
                .Select(t => (RibbonBase)Activator.CreateInstance(t)).ToArray();
        }

        /// <summary>The add-in's form regions: the stand-in shows none.</summary>
        public IList<IFormRegion> GetFormRegions()
        {
            return new List<IFormRegion>();
        }

        public FormRegionCollectionBase GetFormRegions(object windowOrInspector, Type type)
        {
            return (FormRegionCollectionBase)Activator.CreateInstance(type, GetFormRegions());
        }
    }
}

namespace Microsoft.Office.Tools.Ribbon
{
    public enum RibbonControlIdType { Custom, Office }

    public delegate void RibbonUIEventHandler(object sender, RibbonUIEventArgs e);
    public delegate void RibbonControlEventHandler(object sender, RibbonControlEventArgs e);

    public class RibbonUIEventArgs : EventArgs
    {
    }

    public class RibbonControlEventArgs : EventArgs
    {
        public RibbonControlEventArgs(RibbonControl control)
        {
            Control = control;
        }

        public RibbonControl Control { get; private set; }
    }

    public class RibbonFactory
    {
        internal readonly List<RibbonBase> Ribbons = new List<RibbonBase>();

        public RibbonTab CreateRibbonTab() { return new RibbonTab(); }
        public RibbonGroup CreateRibbonGroup() { return new RibbonGroup(); }
        public RibbonButton CreateRibbonButton() { return new RibbonButton(); }
        public RibbonDialogLauncher CreateRibbonDialogLauncher() { return new RibbonDialogLauncher(); }
    }

    /// <summary>What the parts of a ribbon have in common; the layout calls have nothing to do.</summary>
    public abstract class RibbonComponent
    {
        public string Name { get; set; }
        public void SuspendLayout() { }
        public void ResumeLayout(bool performLayout) { }
        public void PerformLayout() { }
    }

    public class RibbonControlId
    {
        public RibbonControlIdType ControlIdType { get; set; }
    }

    public class RibbonTab : RibbonComponent
    {
        public RibbonControlId ControlId { get; } = new RibbonControlId();
        public IList<RibbonGroup> Groups { get; } = new List<RibbonGroup>();
        public string Label { get; set; }
    }

    public class RibbonGroup : RibbonComponent
    {
        public RibbonDialogLauncher DialogLauncher { get; set; }
        public IList<RibbonControl> Items { get; } = new List<RibbonControl>();
        public string Label { get; set; }
    }

    public class RibbonDialogLauncher : RibbonComponent
    {
    }

    public class RibbonControl : RibbonComponent
    {
        public bool Enabled { get; set; } = true;
        public string Label { get; set; }
    }

    public class RibbonButton : RibbonControl
    {
        public event RibbonControlEventHandler Click;

        public Image Image { get; set; }
        public bool ShowImage { get; set; }
        public string SuperTip { get; set; }

        /// <summary>The user presses the button (nothing happens while it is disabled).</summary>
        public void PerformClick()
        {
            if (Enabled && Click != null) Click(this, new RibbonControlEventArgs(this));
        }
    }

    public class RibbonBase : Component
    {
        public RibbonBase(RibbonFactory factory)
        {
            Factory = factory;
            factory.Ribbons.Add(this);
        }

        public event RibbonUIEventHandler Load;

        public RibbonFactory Factory { get; private set; }
        public string Name { get; set; }
        public string RibbonType { get; set; }
        public IList<RibbonTab> Tabs { get; } = new List<RibbonTab>();

        public void SuspendLayout() { }
        public void ResumeLayout(bool performLayout) { }

        internal void OnLoad()
        {
            if (Load != null) Load(this, new RibbonUIEventArgs());
        }
    }

    /// <summary>The ribbons of an add-in, as its Globals.Ribbons gives them.</summary>
    public class RibbonCollectionBase
    {
        private readonly RibbonFactory factory;

        public RibbonCollectionBase(RibbonFactory factory)
        {
            this.factory = factory;
        }

        protected T GetRibbon<T>() where T : RibbonBase
        {
            return factory.Ribbons.OfType<T>().FirstOrDefault();
        }
    }
}
