using System;
using System.Reflection;
using System.Resources;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Xml.Serialization;
using Telerik.WinControls;
using NS = Utility.ModuleNomiStandardTelerik;

//
// Le informazioni generali relative a un assembly sono controllate dal seguente
// set di attributi. Modificare questi attributi per modificare le informazioni
// associate con un assembly.
//
[assembly: AssemblyTitle("MidaNix")]
[assembly: AssemblyDescription("Programma per aggiornare i dati di sede e filiale dopo il backup. Eseguire subito dopo backup del DB.")]
[assembly: AssemblyConfiguration("")]
[assembly: AssemblyCompany("LanveRen di Mario Rossi")]
[assembly: AssemblyProduct("BF Aggiorna")]
[assembly: AssemblyCopyright("Copyright © 2012 Mario Rossi")]
[assembly: AssemblyTrademark("")]
[assembly: AssemblyCulture("")]

// L'impostazione di ComVisible su false rende i tipi non visibili nei componenti COM.  
// Per accedere a un tipo in questo assembly da COM, impostare su true l'attributo ComVisible per tale tipo.
[assembly: ComVisible(false)]

//Per avviare la generazione di applicazioni i18n linguabili, impostare 
//<UICulture>IDIOMA-PAESE</UICulture> in .csproj
//all'interno di un <PropertyGroup>.  Ad esempio, se si utilizza l'inglese   
//negli Stati Uniti:
//<UICulture>en-US</UICulture>

//Se si risorse localizzate in un assembly tramite SatelliteResourceLanguages
//l'attributo aiuta le prestazioni del Fixup runtime. Gli assembly seguenti
//specificano quali lingue dell'assembly principale saranno supportate
//:<Lingua1>, <Lingua2>

[assembly: NeutralResourcesLanguageAttribute("")]
//Le informazioni sulla versione di un assembly sono costituite dai seguenti quattro valori:
//
//      Versione principale
//      Versione secondaria
//      Numero di build
//      Revisione
//

[assembly: AssemblyVersion(NS.VersioniStandard.Assembly)]
[assembly: AssemblyFileVersion(NS.VersioniStandard.File)]
[assembly: CLSCompliant(false)]
[assembly: System.Runtime.InteropServices.GuidAttribute("057a4287-784d-44a9-b1ce-ca5bf6d7c24c")]
