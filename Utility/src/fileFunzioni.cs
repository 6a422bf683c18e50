/*
 * Loads SQL query definitions from XML files: each Query element becomes a queryXml with its text,
 * an order number and a list of parameter values. Files are read in sorted path order and their
 * results appended. A helper gives the folder of the running assembly.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;

namespace Utility {
    #region ReadXML
    public class queryXml {
        private int _ordine;

        public string query {
            get;
            set;
        }

        public List<String> parametri {
            get;
            set;
        }

        public int ordine {
            get { return _ordine; }
            set { _ordine = value; }
        }
    }

    public static class clsFile {
        /// <summary>
        /// Cuts the file name off the assembly's full path, keeping the trailing separator:
        /// "C:\app\Utility.dll" becomes "C:\app\".
        /// </summary>
        public static string GetPathApplicazione()
        {
            string pathFile = Assembly.GetExecutingAssembly().Location;
            string[] stringsArray = pathFile.Split('\\', '/');
            string nomeFile = stringsArray[stringsArray.Count() - 1];
            pathFile = pathFile.Substring(0, pathFile.Length - nomeFile.Length);
            return pathFile;
        }

        public static List<queryXml> ReadXml(string Path) {
            return ReadXml(Path, "");

        }

        public static List<queryXml> ReadXml(string Path, string nomeFile) {
            String[] elencoFile = Directory.GetFiles(Path, "*.xml", SearchOption.AllDirectories);

            // An empty name keeps every *.xml file under Path; otherwise nomeFile is the search
            // pattern, also recursive.
            if (nomeFile != string.Empty)
                elencoFile = Directory.GetFiles(Path, nomeFile, SearchOption.AllDirectories);

            return ReadXml(elencoFile);
        }

        /// <summary>
        /// Returns null, not an empty list, when no paths are given. A missing ordine attribute
        /// counts as 0, a non-numeric one throws, and a Query without Text throws; ordine is read
        /// but not used to sort.
        /// </summary>
        public static List<queryXml> ReadXml(string[] filePaths) {
            List<queryXml> xmlData = null;
            var orderedFiles = filePaths.OrderBy(s => s);
            foreach (var filePath in orderedFiles) {
                List<queryXml> xmlData2 =
                      (from query in XDocument.Load(filePath).Descendants("Query")
                       select new queryXml() {
                           ordine = (query.Attribute("ordine") != null ? Convert.ToInt32(query.Attribute("ordine").Value) : 0),
                           query = query.Element("Text").Value,
                           parametri = (from param in query.Elements("Parametri").Elements("parametro")
                                        select new clsSpaziatura<string>(param.Value).ToString()).ToList()
                       }).ToList();

                if (xmlData == null)
                    xmlData = xmlData2;
                else
                    xmlData = xmlData.Concat(xmlData2).ToList();
            }
            return xmlData;
        }
    }

    #endregion
}
