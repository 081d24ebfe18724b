// Stand-in for the maker's document engine (Galtarix.Cascade.Image and .Image.PDFDocument): images loaded and
// saved through System.Drawing, and a PDF engine object that
// starts and stops without a PDF library.
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;

namespace Galtarix.Cascade.Image
{
    public enum CscImageFileFormat { CscImgFileFormatUnknown = 0, eCscImageFileTiff = 1, eCscImageFilePng = 2, eCscImageFileJpeg = 3, eCscImageFileBmp = 4 }
    public enum CscStgControlOptions { eCscImageQueryColorFormat = 1 }

    public interface ICscImageLicensing { void ActivateLicense(string Company, string Developer, string ExpirationDate, int CheckSum); }
    /// <summary>Stand-in activation: makes and checks no key.</summary>
    public class CscImageLicensing : ICscImageLicensing { public void ActivateLicense(string Company, string Developer, string ExpirationDate, int CheckSum) { } }
    public class CscImageLicensingClass : CscImageLicensing { }

    /// <summary>An image (one frame of an image file) held as a bitmap.</summary>
    public class CscImage
    {
        internal Bitmap Bmp;
        public string Filename { get; private set; } = "";
        public CscImageFileFormat FileFormat { get; private set; }

        static CscImageFileFormat FormatOf(string file)
        {
            switch (Path.GetExtension(file ?? "").ToLowerInvariant())
            {
                case ".tif": case ".tiff": return CscImageFileFormat.eCscImageFileTiff;
                case ".png": return CscImageFileFormat.eCscImageFilePng;
                case ".jpg": case ".jpeg": return CscImageFileFormat.eCscImageFileJpeg;
                case ".bmp": return CscImageFileFormat.eCscImageFileBmp;
                default: return CscImageFileFormat.CscImgFileFormatUnknown;
            }
        }

        /// <summary>Number of pages of a source file: the frames of an image, one for any other file.</summary>
        internal static int FrameCount(string file)
        {
            if (FormatOf(file) == CscImageFileFormat.CscImgFileFormatUnknown) return 1;
            using (var i = System.Drawing.Image.FromFile(file)) return Math.Max(1, i.GetFrameCount(FrameDimension.Page));
        }

        public void Load(string FileName, int PageIndex = 0)
        {
            if (Path.GetExtension(FileName).Equals(".pdf", StringComparison.OrdinalIgnoreCase))
                throw new NotSupportedException("PDF pages are not supported by this engine: " + FileName);
            using (var i = System.Drawing.Image.FromFile(FileName))
            {
                if (PageIndex > 0) i.SelectActiveFrame(FrameDimension.Page, PageIndex);
                Bmp = new Bitmap(i);
            }
            Filename = FileName;
            FileFormat = FormatOf(FileName);
        }

        public void Save(string FileName, CscImageFileFormat FileFormat)
        {
            var f = FileFormat == CscImageFileFormat.eCscImageFilePng ? ImageFormat.Png : FileFormat == CscImageFileFormat.eCscImageFileJpeg ? ImageFormat.Jpeg
                : FileFormat == CscImageFileFormat.eCscImageFileBmp ? ImageFormat.Bmp : ImageFormat.Tiff;
            var copy = new Bitmap(Bmp);
            Bmp.Dispose();
            copy.Save(FileName, f);
            Bmp = copy;
            Filename = FileName;
            this.FileFormat = FileFormat;
        }

        /// <summary>True when the image holds black and white only.</summary>
        public bool IsBinary
        {
            get
            {
                if (Bmp.PixelFormat == PixelFormat.Format1bppIndexed) return true;
                for (int y = 0; y < Bmp.Height; y += Math.Max(1, Bmp.Height / 64))
                    for (int x = 0; x < Bmp.Width; x += Math.Max(1, Bmp.Width / 64))
                    {
                        var c = Bmp.GetPixel(x, y);
                        if (!((c.R == 0 && c.G == 0 && c.B == 0) || (c.R == 255 && c.G == 255 && c.B == 255))) return false;
                    }
                return true;
            }
        }

        /// <summary>Queries a stored image without loading it; eCscImageQueryColorFormat gives its bits per pixel.</summary>
        public int StgFilterControl(CscImageFileFormat Format, CscStgControlOptions Option, string FileName, int PageIndex, int Reserved)
        {
            using (var i = System.Drawing.Image.FromFile(FileName)) return System.Drawing.Image.GetPixelFormatSize(i.PixelFormat);
        }

        internal void Rotate(int quarters)
        {
            var t = new[] { RotateFlipType.RotateNoneFlipNone, RotateFlipType.Rotate90FlipNone, RotateFlipType.Rotate180FlipNone, RotateFlipType.Rotate270FlipNone };
            if (Bmp != null) Bmp.RotateFlip(t[((quarters % 4) + 4) % 4]);
        }

        /// <summary>A black and white copy: a pixel is black when darker than the middle.</summary>
        internal CscImage Bitonal()
        {
            var b = new Bitmap(Bmp.Width, Bmp.Height);
            for (int y = 0; y < Bmp.Height; y++)
                for (int x = 0; x < Bmp.Width; x++)
                    b.SetPixel(x, y, Bmp.GetPixel(x, y).GetBrightness() < 0.5f ? Color.Black : Color.White);
            return new CscImageClass { Bmp = b, Filename = Filename, FileFormat = FileFormat };
        }
    }
    public class CscImageClass : CscImage { }
}

namespace Galtarix.Cascade.Image.PDFDocument
{
    /// <summary>The PDF engine object: starts and stops without a PDF library; its pages are not supported here.</summary>
    public class CscPDFDocument
    {
        public bool IsEngineModeManual { get; set; }
        public bool EngineStarted { get; private set; }
        public string FileName { get; private set; } = "";
        public void StartPDFLibEngine() { EngineStarted = true; }
        public void StopPDFLibEngineGracefully() { EngineStarted = false; }
        public void Load(string FileName)
        {
            if (!File.Exists(FileName)) throw new FileNotFoundException("PDF file not found", FileName);
            this.FileName = FileName;
        }
    }
    public class CscPDFDocumentClass : CscPDFDocument { }
}
