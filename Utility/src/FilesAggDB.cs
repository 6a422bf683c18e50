/*
 * Builds the catalogue of database update files the program knows about, each entry pairing a path
 * relative to the application folder with a version label and a numeric version. GetListaFiles
 * starts from a fixed list of entries. It then scans the Agg folder under the application path and
 * adds any AggDb file not already listed, deriving its version from the numbers in its name. The
 * combined list is sorted by path before it is returned.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Utility
{
    /// <summary>
    /// One update file entry, a plain mutable holder filled either from the fixed list or from the
    /// folder scan in GetListaFiles.
    /// </summary>
    public class FilesAggDB
    {
        /// <summary>
        /// Path relative to the application folder, written with a forward slash, such as
        /// Agg/AggDb5_1_0.xml; GetListaFiles matches it by exact, case-sensitive string equality so
        /// a file is not listed twice.
        /// </summary>
        string nomeFile;
        /// <summary>
        /// Version as text; from the 3_0_1 entry on it is five digits: the major number followed by
        /// a two-digit minor and a two-digit patch.
        /// </summary>
        string versione;
        /// <summary>
        /// Numeric form of the version; for five-digit labels it equals the label read as a number,
        /// for example 50102, while the first fixed entries use decimals such as 2.1.
        /// </summary>
        double versioneDouble;

        /// <summary>
        /// Stores the three values as given with no checks, so an empty label and zero are
        /// accepted, as the folder scan does before parsing a name.
        /// </summary>
        public FilesAggDB(string nomeFile,string versione,double versioneDouble)
        {
            this.nomeFile=nomeFile;
            this.versione = versione;
            this.versioneDouble = versioneDouble;
        }

        /// <summary>
        /// Plain accessors over the fields; setting one does not update the others, so a caller
        /// changing Versione must also set VersioneDouble to keep the two consistent.
        /// </summary>
        public string Versione
        {
            get
            {
                return versione;
            }

            set
            {
                versione = value;
            }
        }

        public double VersioneDouble
        {
            get
            {
                return versioneDouble;
            }

            set
            {
                versioneDouble = value;
            }
        }

        public string NomeFile
        {
            get
            {
                return nomeFile;
            }

            set
            {
                nomeFile = value;
            }
        }


        /// <summary>
        /// Builds a new list on each call. A missing Agg folder makes Directory.GetFiles throw
        /// DirectoryNotFoundException, and no list is returned.
        /// </summary>
        public static List<FilesAggDB> GetListaFiles()
        {
            string nomeFile;
            List<FilesAggDB> listaFile = new List<FilesAggDB>();//CREA LA LISTA DEGLI OGGETTI 

            // Fixed entries are added before the scan, so a scanned file with the same path is
            // skipped and keeps the values given here rather than values derived from its name.
            FilesAggDB fileAggDb2_1 = new FilesAggDB("Agg/AggDb2_1.xml", "2.1",2.1);
            listaFile.Add(fileAggDb2_1);

            FilesAggDB fileAggDb2_2 = new FilesAggDB("Agg/AggDb2_2.xml", "2.2",2.2);
            listaFile.Add(fileAggDb2_2);
            
            FilesAggDB fileAggDb2_3 = new FilesAggDB("Agg/AggDb2_3.xml", "2.3",2.3);
            listaFile.Add(fileAggDb2_3);

            FilesAggDB fileAggDb3_0 = new FilesAggDB("Agg/AggDb3_0.xml", "3#",3.0);
            listaFile.Add(fileAggDb3_0);

            // From here the labels use the five-digit form, major times 10000 plus minor times 100
            // plus patch, so 3_0_1 gives 30001; this is the same form the folder scan derives.
            FilesAggDB fileAggDb3_0_1 = new FilesAggDB("Agg/AggDb3_0_1.xml", "30001",30001);
            listaFile.Add(fileAggDb3_0_1);

            FilesAggDB fileAggDb3_1 = new FilesAggDB("Agg/AggDb3_1.xml", "30100", 30100);
            listaFile.Add(fileAggDb3_1);

            FilesAggDB fileAggDb3_2 = new FilesAggDB("Agg/AggDb3_2.xml", "30200", 30200);
            listaFile.Add(fileAggDb3_2);

            FilesAggDB fileAggDb4_0 = new FilesAggDB("Agg/AggDb4_0.xml", "40000", 40000);
            listaFile.Add(fileAggDb4_0);

            FilesAggDB fileAggDb4_0_1 = new FilesAggDB("Agg/AggDb4_0_1.xml", "40001", 40001);
            listaFile.Add(fileAggDb4_0_1);

            FilesAggDB fileAggDb4_0_2 = new FilesAggDB("Agg/AggDb4_0_2.xml", "40002", 40002);
            listaFile.Add(fileAggDb4_0_2);

            FilesAggDB fileAggDb5_0_0 = new FilesAggDB("Agg/AggDb5_0_0.xml", "50000", 50000);
            listaFile.Add(fileAggDb5_0_0);

            FilesAggDB fileAggDb5_0_1 = new FilesAggDB("Agg/AggDb5_0_1.xml", "50001", 50001);
            listaFile.Add(fileAggDb5_0_1);

            FilesAggDB fileAggDb5_0_2 = new FilesAggDB("Agg/AggDb5_0_2.xml", "50002", 50002);
            listaFile.Add(fileAggDb5_0_2);

            FilesAggDB fileAggDb5_1_0 = new FilesAggDB("Agg/AggDb5_1_0.xml", "50100", 50100);
            listaFile.Add(fileAggDb5_1_0);

            FilesAggDB fileAggDb5_1_1 = new FilesAggDB("Agg/AggDb5_1_1.xml", "50101", 50101);
            listaFile.Add(fileAggDb5_1_1);

            FilesAggDB fileAggDb5_1_2 = new FilesAggDB("Agg/AggDb5_1_2.xml", "50102", 50102);
            listaFile.Add(fileAggDb5_1_2);

            FilesAggDB fileAggDb5_2_0 = new FilesAggDB("Agg/AggDb5_2_0.xml", "50200", 50200);
            listaFile.Add(fileAggDb5_2_0);

            FilesAggDB fileAggDb5_2_1 = new FilesAggDB("Agg/AggDb5_2_1.xml", "50201", 50201);
            listaFile.Add(fileAggDb5_2_1);

            FilesAggDB fileAggDb5_3_0 = new FilesAggDB("Agg/AggDb5_3_0.xml", "50300", 50300);
            listaFile.Add(fileAggDb5_3_0);

            FilesAggDB fileAggDb6_0_0 = new FilesAggDB("Agg/AggDb6_0_0.xml", "60000", 60000);
            listaFile.Add(fileAggDb6_0_0);

            FilesAggDB fileAggDb6_0_1 = new FilesAggDB("Agg/AggDb6_0_1.xml", "60001", 60001);
            listaFile.Add(fileAggDb6_0_1);

            FilesAggDB fileAggDb6_1_0 = new FilesAggDB("Agg/AggDb6_1_0.xml", "60100", 60100);
            listaFile.Add(fileAggDb6_1_0);

            FilesAggDB fileAggDb6_1_1 = new FilesAggDB("Agg/AggDb6_1_1.xml", "60101", 60101);
            listaFile.Add(fileAggDb6_1_1);

            FilesAggDB fileAggDb6_1_2 = new FilesAggDB("Agg/AggDb6_1_2.xml", "60102", 60102);
            listaFile.Add(fileAggDb6_1_2);

            FilesAggDB fileAggDb6_2_0 = new FilesAggDB("Agg/AggDb6_2_0.xml", "60200", 60200);
            listaFile.Add(fileAggDb6_2_0);

            FilesAggDB fileAggDb6_3_0 = new FilesAggDB("Agg/AggDb6_3_0.xml", "60300", 60300);
            listaFile.Add(fileAggDb6_3_0);

            FilesAggDB fileAggDb7_0 = new FilesAggDB("Agg/AggDb7_0.xml", "70000", 70000);
            listaFile.Add(fileAggDb7_0);

            FilesAggDB fileAggDb7_0_2 = new FilesAggDB("Agg/AggDb7_0_2.xml", "70001", 70001);
            listaFile.Add(fileAggDb7_0_2);

            FilesAggDB fileAggDb7_0_1 = new FilesAggDB("Agg/AggDb7_0_1.xml", "70002", 70002);
            listaFile.Add(fileAggDb7_0_1);

            FilesAggDB fileAggDb7_0_3 = new FilesAggDB("Agg/AggDb7_0_3.xml", "70003", 70003);
            listaFile.Add(fileAggDb7_0_3);

            FilesAggDB fileAggDb7_0_4 = new FilesAggDB("Agg/AggDb7_0_4.xml", "70004", 70004);
            listaFile.Add(fileAggDb7_0_4);

            FilesAggDB fileAggDb7_1_0 = new FilesAggDB("Agg/AggDb7_1_0.xml", "70100", 70100);
            listaFile.Add(fileAggDb7_1_0);

            FilesAggDB fileAggDb7_1_1 = new FilesAggDB("Agg/AggDb7_1_1.xml", "70101", 70101);
            listaFile.Add(fileAggDb7_1_1);

            FilesAggDB fileAggDb7_1_2 = new FilesAggDB("Agg/AggDb7_1_2.xml", "70102", 70102);
            listaFile.Add(fileAggDb7_1_2);

            FilesAggDB fileAggDb7_1_3 = new FilesAggDB("Agg/AggDb7_1_3.xml", "70103", 70103);
            listaFile.Add(fileAggDb7_1_3);

            FilesAggDB fileAggDb7_1_4 = new FilesAggDB("Agg/AggDb7_1_4.xml", "70104", 70104);
            listaFile.Add(fileAggDb7_1_4);

            FilesAggDB fileAggDb7_1_5 = new FilesAggDB("Agg/AggDb7_1_5.xml", "70105", 70105);
            listaFile.Add(fileAggDb7_1_5);

            FilesAggDB fileAggDb7_1_6 = new FilesAggDB("Agg/AggDb7_1_6.xml", "70106", 70106);
            listaFile.Add(fileAggDb7_1_6);

            FilesAggDB fileAggDb7_1_7 = new FilesAggDB("Agg/AggDb7_1_7.xml", "70107", 70107);
            listaFile.Add(fileAggDb7_1_7);

            FilesAggDB fileAggDb7_2_0 = new FilesAggDB("Agg/AggDb7_2_0.xml", "70200", 70200);
            listaFile.Add(fileAggDb7_2_0);

            FilesAggDB fileAggDb7_2_1 = new FilesAggDB("Agg/AggDb7_2_1.xml", "70201", 70201);
            listaFile.Add(fileAggDb7_2_1);

            FilesAggDB fileAggDb7_2_2 = new FilesAggDB("Agg/AggDb7_2_2.xml", "70202", 70202);
            listaFile.Add(fileAggDb7_2_2);

            FilesAggDB fileAggDb7_2_3 = new FilesAggDB("Agg/AggDb7_2_3.xml", "70203", 70203);
            listaFile.Add(fileAggDb7_2_3);

            FilesAggDB fileAggDb7_2_4 = new FilesAggDB("Agg/AggDb7_2_4.xml", "70204", 70204);
            listaFile.Add(fileAggDb7_2_4);

            FilesAggDB fileAggDb7_2_5 = new FilesAggDB("Agg/AggDb7_2_5.xml", "70205", 70205);
            listaFile.Add(fileAggDb7_2_5);

            FilesAggDB fileAggDb7_2_6 = new FilesAggDB("Agg/AggDb7_2_6.xml", "70206", 70206);
            listaFile.Add(fileAggDb7_2_6);
            
            FilesAggDB fileAggDb7_2_7 = new FilesAggDB("Agg/AggDb7_2_7.xml", "70207", 70207);
            listaFile.Add(fileAggDb7_2_7);

            FilesAggDB fileAggDb8_0_0 = new FilesAggDB("Agg/AggDb8_0_0.xml", "80000", 80000);
            listaFile.Add(fileAggDb8_0_0);

            FilesAggDB fileAggDb8_0_1 = new FilesAggDB("Agg/AggDb8_0_1.xml", "80001", 80001);
            listaFile.Add(fileAggDb8_0_1);
            FilesAggDB fileAggDb8_0_2 = new FilesAggDB("Agg/AggDb8_0_2.xml", "80002", 80002);
            listaFile.Add(fileAggDb8_0_2);

            FilesAggDB fileAggDb8_1_0 = new FilesAggDB("Agg/AggDb8_1_0.xml", "80100", 80100);
            listaFile.Add(fileAggDb8_1_0);

            FilesAggDB fileAggDb8_1_1 = new FilesAggDB("Agg/AggDb8_1_1.xml", "80101", 80101);
            listaFile.Add(fileAggDb8_1_1);

            FilesAggDB fileAggDb8_1_2 = new FilesAggDB("Agg/AggDb8_1_2.xml", "80102", 80102);
            listaFile.Add(fileAggDb8_1_2);

            FilesAggDB fileAggDb8_1_3 = new FilesAggDB("Agg/AggDb8_1_3.xml", "80103", 80103);
            listaFile.Add(fileAggDb8_1_3);

            FilesAggDB fileAggDb8_1_4 = new FilesAggDB("Agg/AggDb8_1_4.xml", "80104", 80104);
            listaFile.Add(fileAggDb8_1_4);

            FilesAggDB fileAggDb8_1_5 = new FilesAggDB("Agg/AggDb8_1_5.xml", "80105", 80105);
            listaFile.Add(fileAggDb8_1_5);

            FilesAggDB fileAggDb8_2_0 = new FilesAggDB("Agg/AggDb8_2_0.xml", "80200", 80200);
            listaFile.Add(fileAggDb8_2_0);

            FilesAggDB fileAggDb8_3_0 = new FilesAggDB("Agg/AggDb8_3_0.xml", "80300", 80300);
            listaFile.Add(fileAggDb8_3_0);

            FilesAggDB fileAggDb8_3_1 = new FilesAggDB("Agg/AggDb8_3_1.xml", "80301", 80301);
            listaFile.Add(fileAggDb8_3_1);

            FilesAggDB fileAggDb8_3_2 = new FilesAggDB("Agg/AggDb8_3_2.xml", "80302", 80302);
            listaFile.Add(fileAggDb8_3_2);

            FilesAggDB fileAggDb8_3_3 = new FilesAggDB("Agg/AggDb8_3_3.xml", "80303", 80303);
            listaFile.Add(fileAggDb8_3_3);

            FilesAggDB fileAggDb8_4_0 = new FilesAggDB("Agg/AggDb8_4_0.xml", "80400", 80400);
            listaFile.Add(fileAggDb8_4_0);

            // Directory.GetFiles returns the full paths of files directly inside the folder, not
            // in subfolders; the folder path is the application path with Agg appended by plain
            // concatenation.
            foreach (string nomeFileRilevato in System.IO.Directory.GetFiles(clsFile.GetPathApplicazione() + "Agg"))
            {
                // Rebuilds the relative form used by the fixed entries, Agg/ plus the bare file
                // name, so it can be compared with them.
                nomeFile ="Agg/"+  System.IO.Path.GetFileName(nomeFileRilevato);
                // Find returns null only when no entry has this exact path; a file already
                // present, whether fixed or added earlier in this loop, is left alone.
                if (listaFile.Find(x => x.nomeFile == nomeFile) == null)
                {
                    // The entry is created before the name is checked; it reaches the list only if
                    // the name parses below, so other files in the folder are ignored.
                    FilesAggDB file = new FilesAggDB(nomeFile, "",0);
                    if (nomeFile.StartsWith("Agg/AggDb", StringComparison.Ordinal))
                    {
                        // Replace removes every occurrence, not only the trailing extension or the
                        // leading prefix; for Agg/AggDb9_1_2.xml the text left is 9_1_2.
                        nomeFile = nomeFile.Replace(".xml", "");
                        nomeFile = nomeFile.Replace("Agg/AggDb", "");
                        string[] versioni = nomeFile.Split('_');
                        // Names with fewer than three numbers, such as AggDb9_1.xml, are not
                        // added; parts beyond the third are ignored.
                        if (versioni.Length > 2)
                        {
                            // Minor and patch are padded to two digits so each fills its own pair
                            // of columns; a part that already has two or more digits is kept as it
                            // is.
                            if(versioni[1].Length==1)
                            {
                                versioni[1] = "0" + versioni[1];
                            }
                            if(versioni[2].Length==1)
                            {
                                versioni[2] = "0" + versioni[2];
                            }
                            // For 9_1_2 the parts become 9, 01 and 02 and join to 90102; for
                            // 10_12_3 they give 101203.
                            nomeFile = versioni[0] + versioni[1] + versioni[2];
                            file.versione = nomeFile;
                            file.versioneDouble = Convert.ToDouble(nomeFile);
                            listaFile.Add(file);
                        }
                    }
                }
            }


            // OrderBy compares the path strings, not VersioneDouble, so the order follows the file
            // names as text; for example, Agg/AggDb10_0_0.xml would come before Agg/AggDb2_1.xml.
            listaFile = listaFile.OrderBy(x => x.nomeFile).ToList();
            return listaFile;
        }
    }
}
