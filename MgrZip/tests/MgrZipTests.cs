/*
 * xUnit tests that round-trip small text files through MgrZip's zip, list and unzip methods,
 * checking entry names, extracted contents, progress events and error reporting. xUnit builds a
 * new instance for each test, so each test gets its own temporary folder with an Fte subfolder for
 * sources, and Dispose deletes that folder recursively.
 */
using System;
using System.Collections.Generic;
using System.IO;
using Xunit;

namespace Dalrenix.Tests
{
    public class MgrZipTests : IDisposable
    {
        /// <summary>
        /// A GUID suffix keeps parallel or repeated runs from sharing a folder.
        /// </summary>
        private readonly string _Dir = Path.Combine(Path.GetTempPath(), "MgrZipTests_" + Guid.NewGuid().ToString("N"));

        public MgrZipTests()
        {
            Directory.CreateDirectory(Path.Combine(_Dir, "Fte"));
        }

        public void Dispose()
        {
            Directory.Delete(_Dir, true);
        }

        /// <summary>
        /// Writes "contenido de " plus the name into Fte for each name and returns the full paths
        /// in the same order.
        /// </summary>
        private string[] Archs_Cre(params string[] Noms)
        {
            var Archs = new List<string>();
            foreach (var Nom in Noms)
            {
                var Arch = Path.Combine(_Dir, "Fte", Nom);
                File.WriteAllText(Arch, "contenido de " + Nom);
                Archs.Add(Arch);
            }
            return Archs.ToArray();
        }

        [Fact]
        public void Archs_Zip_se_lee_y_se_extrae_entero()
        {
            var Mgr = new MgrZip();
            var Infos = new List<byte>();
            int Fins = 0, Inis = 0;
            Mgr.ProgressInfo += p => Infos.Add(p);
            Mgr.ProgressFin += () => Fins++;
            // Counts ProgressIni raises, which should come only from the unzip call.
            Mgr.ProgressIni += (ref int Min, ref int Max) => Inis++;
            var Zip = Path.Combine(_Dir, "paq.zip");

            Mgr.Archs_Zip(Archs_Cre("a.txt", "b.txt", "c.txt"), Zip, false);
            // Three files give J = 2, so the percentages are 0, 50 and 100.
            Assert.Equal(new byte[] { 0, 50, 100 }, Infos);
            Assert.Equal(1, Fins);
            Assert.Equal(new[] { "a.txt", "b.txt", "c.txt" }, Mgr.ArchenZip_ObtLst(Zip));

            var Dst = Path.Combine(_Dir, "Dst");
            Directory.CreateDirectory(Dst);
            // Err starts non-null to show that Arch_UnzipAll resets it to null.
            Exception Err = new Exception();
            Mgr.Arch_UnzipAll(Zip, Dst, ref Err);
            Assert.Null(Err);
            Assert.Equal(1, Inis);
            // Two finishes are expected, one from Archs_Zip and one from Arch_UnzipAll.
            Assert.Equal(2, Fins);
            Assert.Equal("contenido de b.txt", File.ReadAllText(Path.Combine(Dst, "b.txt")));
            Assert.Equal(3, Directory.GetFiles(Dst).Length);
        }

        [Fact]
        public void Arch_Unzip_extrae_solo_el_archivo_pedido()
        {
            var Mgr = new MgrZip();
            var Zip = Path.Combine(_Dir, "paq.zip");
            // With IncluirPath true, entries are stored as "Fte/a.txt" and "Fte/b.txt", yet the
            // listing shows bare names.
            Mgr.Archs_Zip(Archs_Cre("a.txt", "b.txt"), Zip, true);
            Assert.Equal(new[] { "a.txt", "b.txt" }, Mgr.ArchenZip_ObtLst(Zip));

            string Nom = null;
            Exception Err = null;
            // The full entry name is needed to match, while the output lands flat as _Dir/b.txt.
            Mgr.Arch_Unzip(Zip, "Fte/b.txt", _Dir, ref Nom, ref Err);
            Assert.Null(Err);
            Assert.Equal(Path.Combine(_Dir, "b.txt"), Nom);
            Assert.Equal("contenido de b.txt", File.ReadAllText(Nom));
            Assert.False(File.Exists(Path.Combine(_Dir, "a.txt")));
        }

        [Fact]
        public void Arch_UnzipAll_devuelve_el_error_en_Err()
        {
            var Mgr = new MgrZip();
            var Zip = Path.Combine(_Dir, "paq.zip");
            Mgr.Archs_Zip(Archs_Cre("a.txt"), Zip, false);
            Exception Err = null;
            // The missing destination makes File.Create fail, which is reported through Err
            // instead of thrown.
            Mgr.Arch_UnzipAll(Zip, Path.Combine(_Dir, "NoExiste"), ref Err);
            Assert.NotNull(Err);
        }

        [Fact]
        public void Arch_Zip_comprime_un_archivo_y_falla_sin_el()
        {
            var Mgr = new MgrZip();
            var Zip = Path.Combine(_Dir, "uno.zip");
            var Arch = Archs_Cre("a.txt")[0];
            // A block size of 4 forces many 5-byte reads for the short source text.
            Mgr.Arch_Zip(Zip, Arch, 9, 4);
            Assert.Equal(new[] { "ZippedFile" }, Mgr.ArchenZip_ObtLst(Zip));
            string Nom = null;
            Exception Err = null;
            Mgr.Arch_Unzip(Zip, "ZippedFile", _Dir, ref Nom, ref Err);
            Assert.Equal("contenido de a.txt", File.ReadAllText(Nom));

            // Reuses the existing archive path as output to show that the missing-source check
            // throws before anything is written.
            Assert.Throws<FileNotFoundException>(() => Mgr.Arch_Zip(Zip, Path.Combine(_Dir, "no.txt"), 9, 4096));
        }

        [Fact]
        public void Archivos_de_mas_de_255_entradas_o_ninguna()
        {
            var Mgr = new MgrZip();
            byte Ult = 0;
            Mgr.ProgressInfo += p => Ult = p;
            var Noms = new string[300];
            for (int i = 0; i < Noms.Length; i++)
                Noms[i] = "f" + i + ".txt";
            var Zip = Path.Combine(_Dir, "paq.zip");
            Mgr.Archs_Zip(Archs_Cre(Noms), Zip, false);
            // With 300 files the last index is 299 and J is 299, so the final percentage is 100.
            Assert.Equal(100, Ult);
            Assert.Equal(300, Mgr.ArchenZip_ObtLst(Zip).Count);

            var Dst = Path.Combine(_Dir, "Dst");
            Directory.CreateDirectory(Dst);
            Exception Err = null;
            Mgr.Arch_UnzipAll(Zip, Dst, ref Err);
            Assert.Null(Err);
            Assert.Equal(300, Directory.GetFiles(Dst).Length);
            string Nom = null;
            // Entry 300 lies beyond the byte counter's wrap, showing that the wrap does not affect
            // matching.
            Mgr.Arch_Unzip(Zip, "f299.txt", _Dir, ref Nom, ref Err);
            Assert.Equal("contenido de f299.txt", File.ReadAllText(Nom));

            var Vac = Path.Combine(_Dir, "vac.zip");
            // An empty array still produces a readable archive that lists no entries.
            Mgr.Archs_Zip(new string[0], Vac, false);
            Assert.Empty(Mgr.ArchenZip_ObtLst(Vac));
        }
    }
}
