/*
 * Packs files into zip archives, unpacks one entry or every entry, and lists entry names, all
 * through SharpZipLib streams and the library's My.Computer file-system helpers. Each operation
 * opens its own streams and closes them before returning, so an instance holds no state between
 * calls beyond its event subscribers. The three progress events follow a start, per-step, finish
 * order: the unzip methods raise ProgressIni, then ProgressInfo, then ProgressFin. Archs_Zip
 * raises only ProgressInfo and ProgressFin, ArchenZip_ObtLst raises only ProgressInfo, and
 * Arch_Zip raises none. Extracted files are written flat into the destination folder under the
 * last segment of the entry name.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.CompilerServices;
using ICSharpCode.SharpZipLib;
using ICSharpCode.SharpZipLib.Checksum;
using ICSharpCode.SharpZipLib.Zip;
using Dalrenix.My;

namespace Dalrenix
{
    /// <summary>
    /// Zip helper whose public methods are independent, so any of them can be called in any order
    /// on one instance.
    /// </summary>
    public class MgrZip
    {
        #region "DELEGADOS"
        /// <summary>
        /// Min and Max are passed by reference so a handler can read and replace the range; the
        /// unzip methods start it at 0 to the archive file's length in bytes.
        /// </summary>
        public delegate void ProgressIniEventHandler(ref int Min, ref int Max);

        /// <summary>
        /// Carries a byte: an entry counter that wraps after 255 in the unzip and listing methods,
        /// and a 0 to 100 percentage in Archs_Zip.
        /// </summary>
        public delegate void ProgressInfoEventHandler(byte Progress);

        public delegate void ProgressFinEventHandler();

        #endregion
        #region "EVENTOS"
        /// <summary>
        /// Backing delegates for the events; they are null until something subscribes, which is why
        /// every raise site checks for null first.
        /// </summary>
        private ProgressIniEventHandler ProgressIniEvent;

        private ProgressInfoEventHandler ProgressInfoEvent;

        private ProgressFinEventHandler ProgressFinEvent;

        public event ProgressIniEventHandler ProgressIni
        {
            // Synchronized on an instance accessor locks the MgrZip object itself, so concurrent
            // subscribe and unsubscribe calls on one instance do not lose handlers.
            [MethodImpl(MethodImplOptions.Synchronized)]
            add { ProgressIniEvent += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove { ProgressIniEvent -= value; }
        }

        public event ProgressInfoEventHandler ProgressInfo
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add { ProgressInfoEvent += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove { ProgressInfoEvent -= value; }
        }

        public event ProgressFinEventHandler ProgressFin
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add { ProgressFinEvent += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove { ProgressFinEvent -= value; }
        }

        #endregion
        /// <summary>
        /// Extracts the single entry whose full name equals ArchenZip into PthDst, returning the
        /// written path in NomArchUnZip. Failures deleting or creating the output are reported in
        /// Err rather than thrown. If no entry matches, NomArchUnZip is left as passed and Err
        /// stays null.
        /// </summary>
        public void Arch_Unzip(string ArchZip, string ArchenZip, string PthDst, ref string NomArchUnZip, ref Exception Err)
        {
            Err = null;
            bool res;
            byte Per;
            string sNomArch;
            long TotBytes;

            // Crea una secuencia en base al archivo a descomprimir.
            var Str = new ZipInputStream(File.OpenRead(ArchZip));
            // Pone el valor de la variable en 0.
            Per = 0;
            TotBytes = new FileInfo(ArchZip).Length;

            // EVENTO: INICIALIZACION ---------------------------------------------
            if (ProgressIniEvent != null)
            {
                int Min = 0;
                // checked makes archives over int.MaxValue bytes throw OverflowException, but only
                // when a ProgressIni handler is attached.
                int Max = checked((int)TotBytes);
                ProgressIniEvent(ref Min, ref Max);
                TotBytes = Max;
            }

            // The first ProgressInfo always reports 0, before any entry is read.
            if (ProgressInfoEvent != null)
                ProgressInfoEvent(Per);
            while (true)
            {
                var Ent = Str.GetNextEntry();
                if (Ent == null)
                    break;
                // GetName keeps only the last path segment, so "Fte/b.txt" becomes "b.txt".
                sNomArch = My.MyProject.Computer.FileSystem.GetName(Ent.Name);

                // The comparison uses the full entry name including folders and is case-sensitive,
                // so callers must pass "Fte/b.txt" and not "b.txt" for an entry stored under a
                // folder.
                if (Ent.Name == ArchenZip && Ent.IsDirectory == false)
                {
                    NomArchUnZip = My.MyProject.Computer.FileSystem.CombinePath(PthDst, sNomArch);
                    if (File.Exists(NomArchUnZip))
                    {
                        try
                        {
                            // An existing file is deleted first; if that fails, the exception goes
                            // into Err and the loop ends without writing.
                            File.Delete(NomArchUnZip);
                            res = true;
                        }
                        catch (Exception ex)
                        {
                            res = false;
                            Err = ex;
                        }
                    }
                    else
                    {
                        res = true;
                    }

                    // Breaking here still closes the zip stream and raises ProgressFin below.
                    if (res == false)
                        break;
                    FileStream Wrt = null;
                    var size = 2048;
                    try
                    {
                        Wrt = File.Create(NomArchUnZip);
                    }
                    catch (Exception e)
                    {
                        Err = e;
                        break;
                    }

                    var data = new byte[size];
                    while (true)
                    {
                        // ZipInputStream.Read returns bytes of the current entry only and returns
                        // 0 at its end, which ends the copy.
                        size = Str.Read(data, 0, size);
                        if (size <= 0)
                            break;
                        Wrt.Write(data, 0, size);
                    }

                    Wrt.Close();
                    Wrt.Dispose();

                    // Only the first matching entry is extracted, and no ProgressInfo is raised
                    // for it.
                    break;
                }

                if (ProgressInfoEvent != null)
                    ProgressInfoEvent(Per);
                // unchecked wraps the counter, so entry 256 reports 0 again instead of throwing.
                Per = unchecked((byte)(Per + 1));
            }

            Str.Close();
            Str.Dispose();

            // EVENTO: FIN ---------------------------------------------
            if (ProgressFinEvent != null)
                ProgressFinEvent();
        }

        /// <summary>
        /// Extracts every non-directory entry into PthDst by its last name segment, so two entries
        /// with the same file name in different folders end with the later one on disk. Err is
        /// reset to null on entry and holds the last failure.
        /// </summary>
        public void Arch_UnzipAll(string ArchZip, string PthDst, ref Exception Err)
        {
            Err = null;
            bool res;
            byte Per;
            string sPthArchUnZip;
            string sNomArch;
            long TotBytes;

            // Crea una secuencia en base al archivo a descomprimir.
            var Str = new ZipInputStream(File.OpenRead(ArchZip));
            // Pone el valor de la variable en 0.
            Per = 0;
            TotBytes = new FileInfo(ArchZip).Length;

            // EVENTO: INICIALIZACION ---------------------------------------------
            if (ProgressIniEvent != null)
            {
                int Min = 0;
                int Max = checked((int)TotBytes);
                ProgressIniEvent(ref Min, ref Max);
                TotBytes = Max;
            }

            if (ProgressInfoEvent != null)
                ProgressInfoEvent(Per);
            while (true)
            {
                var Ent = Str.GetNextEntry();
                if (Ent == null)
                    break;
                sNomArch = My.MyProject.Computer.FileSystem.GetName(Ent.Name);

                if (Ent.IsDirectory == false)
                {
                    sPthArchUnZip = My.MyProject.Computer.FileSystem.CombinePath(PthDst, sNomArch);
                    if (File.Exists(sPthArchUnZip))
                    {
                        try
                        {
                            File.Delete(sPthArchUnZip);
                            res = true;
                        }
                        catch (Exception ex)
                        {
                            res = false;
                            Err = ex;
                        }
                    }
                    else
                    {
                        res = true;
                    }

                    // A failed delete skips only this entry and extraction continues, while a
                    // failed create stops the whole loop.
                    if (res == true)
                    {
                        FileStream Wrt = null;
                        var size = 2048;
                        try
                        {
                            Wrt = File.Create(sPthArchUnZip);
                        }
                        catch (Exception e)
                        {
                            Err = e;
                            // For example, a PthDst that does not exist makes File.Create fail
                            // here on the first file entry.
                            break;
                        }

                        var data = new byte[size];
                        while (true)
                        {
                            size = Str.Read(data, 0, size);
                            if (size <= 0)
                                break;
                            Wrt.Write(data, 0, size);
                        }

                        Wrt.Close();
                        Wrt.Dispose();
                    }
                }

                // Raised for every entry, directories included, with the same wrapping byte
                // counter as Arch_Unzip.
                if (ProgressInfoEvent != null)
                    ProgressInfoEvent(Per);
                Per = unchecked((byte)(Per + 1));
            }

            Str.Close();
            Str.Dispose();

            // EVENTO: FIN ---------------------------------------------
            if (ProgressFinEvent != null)
                ProgressFinEvent();
        }

        /// <summary>
        /// Compresses one file into a new archive as a single entry always named "ZippedFile",
        /// whatever the source file is called. nCompressionLevel goes to SetLevel, and nBlockSize
        /// sets the read buffer size.
        /// </summary>
        public void Arch_Zip(string NomArchZipd, string NomArchToZip, int nCompressionLevel, int nBlockSize)
        {
            // The check runs before the output file is created, so a missing source leaves any
            // existing archive at NomArchZipd untouched.
            if (!File.Exists(NomArchToZip))
                throw new FileNotFoundException("El archivo " + NomArchToZip + " no puede ser encomtrado. Operación abortada.");
            // Abre el archivo a comprimir.
            var fsIn = new FileStream(NomArchToZip, FileMode.Open, FileAccess.Read);
            // Crea un archivo en blanco que largo plazo será el archivo comprimido.
            var fsOut = File.Create(NomArchZipd);
            // Crea un objeto OutputStream.
            var s = new ZipOutputStream(fsOut);

            // Pone la entrada.
            var ZpEnt = new ZipEntry("ZippedFile");

            // Opción de agregar la entrada (no comprobó).
            s.PutNextEntry(ZpEnt);

            // Puntero al buffer.
            byte[] buffer;

            // Nivel de compresión.
            s.SetLevel(nCompressionLevel);

            // Le da memoria al buffer.
            buffer = new byte[checked(nBlockSize + 1)];
            // The buffer holds nBlockSize + 1 bytes, so a block size of 4 reads 5 bytes at a time;
            // an empty source reads 0 here and the loop below never runs.
            var sourceBytes = fsIn.Read(buffer, 0, buffer.Length);

            // Lee FSin.
            s.Write(buffer, 0, sourceBytes);
            try
            {
                // sourceBytes is the running total read, and the loop stops once it reaches the
                // source length.
                while (sourceBytes < fsIn.Length)
                {
                    int actualBytes = fsIn.Read(buffer, 0, buffer.Length);
                    s.Write(buffer, 0, actualBytes);
                    sourceBytes = checked(sourceBytes + actualBytes);
                }
            }
            catch (Exception e)
            {
                throw e;
            }

            // Escribe lo que le queda en el buffer al stream.
            s.Finish();
            // Finish writes the remaining compressed data and the zip directory before the stream
            // is closed.
            s.Close();

            // Cierra el stream de entrada.
            fsIn.Close();
        }

        /// <summary>
        /// Packs every listed file into one new archive at compression level 7, reading each file
        /// whole into memory. Files over int.MaxValue bytes make the checked cast throw
        /// OverflowException. An empty array yields an archive with no entries, and only
        /// ProgressFin is raised.
        /// </summary>
        public void Archs_Zip(string[] NomArchs, string NomArchZip, bool IncluirPath = true)
        {

            var Crc = new Crc32();
            var osSal = new ZipOutputStream(File.Create(NomArchZip));

            osSal.SetLevel(7);
            int I = 0;
            // J is the last index, so the progress percentage is I * 100 / J.
            int J = NomArchs.Length - 1;
            foreach (string sFile in NomArchs)
            {
                // lee en la ruta de origen

                var fs = File.OpenRead(sFile);

                // calculate the crc for zip entry
                var buffer = new byte[checked((int)fs.Length)];

                fs.Read(buffer, 0, buffer.Length);

                // crea una nueva entrada en el flujo de salida
                string NomArch = My.MyProject.Computer.FileSystem.GetName(sFile);
                string Pth = My.MyProject.Computer.FileSystem.GetParentPath(sFile);
                if (IncluirPath == true)
                {
                    // With IncluirPath, only the immediate parent folder's name is prefixed:
                    // "C:\x\Fte\a.txt" becomes "Fte/a.txt".
                    if (Pth.LastIndexOf(Path.DirectorySeparatorChar) != -1)
                    {
                        Pth = Pth.Substring(Pth.LastIndexOf(Path.DirectorySeparatorChar) + 1);
                        NomArch = Pth + @"/" + NomArch;
                    }
                }

                // CleanName turns the name into zip form with forward slashes and no drive or
                // leading separator.
                NomArch = ZipEntry.CleanName(NomArch);
                var ent = new ZipEntry(NomArch);

                ent.DateTime = DateTime.Now;
                ent.Size = fs.Length;
                fs.Close();

                // The CRC is reset for each file so that every entry gets a checksum of its own
                // bytes only.
                Crc.Reset();
                Crc.Update(buffer);
                ent.Crc = Crc.Value;

                // add the entry to the zip stream
                osSal.PutNextEntry(ent);

                // write the zip entry
                osSal.Write(buffer, 0, buffer.Length);

                // For 3 files J is 2, giving 0, 50 and 100; a single file has J of 0 and reports
                // 100 directly to avoid dividing by zero.
                if (ProgressInfoEvent != null)
                    ProgressInfoEvent(J == 0 ? (byte)100 : (byte)Math.Round(I * 100.0 / J));
                I = checked(I + 1);
            }

            // close the stream
            osSal.Finish();
            osSal.Close();

            if (ProgressFinEvent != null)
                ProgressFinEvent();
        }

        /// <summary>
        /// Returns the last name segment of each non-directory entry in archive order, with
        /// duplicates kept, so "Fte/a.txt" is listed as "a.txt".
        /// </summary>
        public List<string> ArchenZip_ObtLst(string ArchivoZip)
        {
            int I = 0;
            var Item = new List<string>();
            string sNomArch;

            // Crea una secuencia en base al archivo a descomprimir.
            var Str = new ZipInputStream(File.OpenRead(ArchivoZip));
            while (true)
            {
                var Ent = Str.GetNextEntry();
                if (Ent == null)
                {
                    break;
                }

                sNomArch = My.MyProject.Computer.FileSystem.GetName(Ent.Name);
                if (Ent.IsDirectory == false)
                {
                    Item.Add(sNomArch);
                }

                // Reports the entry index, directories included, cast to a byte that wraps after
                // 255.
                if (ProgressInfoEvent != null)
                    ProgressInfoEvent(unchecked((byte)I));
                I = checked(I + 1);
            }

            Str.Close();

            return Item;
        }
    }
}
