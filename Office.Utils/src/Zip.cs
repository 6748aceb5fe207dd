using System.Collections.Generic;
using java.io;
using java.util.zip;
using System.IO;
using java.util;

namespace Office.Utils
{
    /// <summary>
    /// Packs files into ZIP archives and extracts them using the java.util.zip classes from vjslib.
    /// </summary>
    public class Zip
    {
        private string[] files;

        /// <summary>
        /// metoda provadejici ukladani souboru do zipu
        /// </summary>
        /// <param name="zipFileName">nazev nove ziporovaneho souboru</param>
        /// <param name="sourceFile">soubory, ktere chceme zipovat</param>
        public void myZipFiles(string zipFileName, string[] sourceFile)
        {
            FileOutputStream fos = new FileOutputStream(zipFileName);
            ZipOutputStream zos = new ZipOutputStream(fos);
            FileInputStream sourceFileStream = null;
            foreach (string subor in sourceFile)
            {
                sourceFileStream = new FileInputStream(subor);
                // The entry name is only the file name, so no folder path from the source is
                // stored in the archive.
                ZipEntry zipEntry = new ZipEntry(Path.GetFileName(subor));
                zos.putNextEntry(zipEntry);
                // Java streams take sbyte arrays, and read returns -1 at the end of the stream,
                // which ends the copy loop.
                sbyte[] buffer = new sbyte[1024];
                int len = 0;

                while ((len = sourceFileStream.read(buffer)) >= 0)
                {
                    zos.write(buffer, 0, len);
                }
                sourceFileStream.close();
            }
            zos.closeEntry();
            sourceFileStream.close();
            zos.close();
            fos.close();
        }

        /// <summary>
        /// Works like myZipFiles but for one source file, so the archive holds a single entry.
        /// </summary>
        public void myZip(string zipFileName, string sourceFile)
        {
            FileOutputStream fos = new FileOutputStream(zipFileName);
            ZipOutputStream zos = new ZipOutputStream(fos);
            FileInputStream sourceFileStream = new FileInputStream(sourceFile);
            ZipEntry zipEntry = new ZipEntry(Path.GetFileName(sourceFile));
            zos.putNextEntry(zipEntry);
            sbyte[] buffer = new sbyte[1024];
            int len = 0;

            while ((len = sourceFileStream.read(buffer)) >= 0)
            {
                zos.write(buffer, 0, len);
            }
            // The entry is closed before zos is closed, so the archive's directory is written when
            // zos.close runs.
            zos.closeEntry();
            sourceFileStream.close();
            zos.close();
            fos.close();
        }

        /// <summary>
        /// metoda provadejici rozzipovani slozky s adresari
        /// </summary>
        /// <param name="zipFileName">nazev zipovaneho souboru</param>
        /// <param name="destinationPath">cil, kam se ma dany soubor rozzipovat</param>
        public void myUnZip(string zipFileName, string destinationPath)
        {
            System.IO.FileInfo fi = new System.IO.FileInfo(zipFileName);
            ZipFile zipfil = new ZipFile(zipFileName);

            //get all the files of input zipfile in a list
            List<ZipEntry> ZipfileEntries = GetZipFiles(zipfil);

            foreach (ZipEntry ZipEntryObj in ZipfileEntries)
            {
                //check if it is direcory
                if (!ZipEntryObj.isDirectory())
                {
                    java.io.InputStream inputStream = zipfil.getInputStream(ZipEntryObj);
                    try
                    {
                        // This is checked per file, so the target folder is created only when the
                        // archive holds at least one file.
                        if (!System.IO.Directory.Exists(destinationPath))   //if directory not exists create it
                            System.IO.Directory.CreateDirectory(destinationPath);

                        //read each unzipped file and write in the appropriate folder
                        java.io.FileOutputStream outputStream = new java.io.FileOutputStream(System.IO.Path.Combine(destinationPath, System.IO.Path.GetFileName(ZipEntryObj.getName())));
                        // The nested finally blocks close both streams even when a read or write
                        // throws.
                        try
                        {
                            int len;
                            sbyte[] buffer = new sbyte[8000];
                            while ((len = inputStream.read(buffer)) >= 0)
                            {
                                outputStream.write(buffer, 0, len);
                            }
                        }
                        finally
                        {
                            outputStream.close();
                        }
                    }
                    finally
                    {
                        inputStream.close();
                    }
                }
            }
            zipfil.close();
        }

        /// <summary>
        /// funkce slouzi k naplneni seznamu daty, ktere jsou ulozene v zipovanem souboru
        /// </summary>
        /// <param name="zipfil">zippovany soubor</param>
        /// <returns>prvky v listu</returns>
        private List<ZipEntry> GetZipFiles(ZipFile zipfil)
        {
            // Entries are copied into the list in the order the archive enumerates them.
            List<ZipEntry> zipEntries = new List<ZipEntry>();

            Enumeration zipfilEnumerator = zipfil.entries();

            //Iterate through the zipped file and put individual file details
            //in list object
            while (zipfilEnumerator.hasMoreElements())
            {
                ZipEntry entry = (ZipEntry)zipfilEnumerator.nextElement();
                zipEntries.Add(entry);
            }
            return zipEntries;
        }
    }
}
