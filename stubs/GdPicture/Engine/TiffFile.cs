// Stand-in helper for GdPicture's TIFF reading and writing (single and multi-page, none/LZW/JPEG/CCITT4),
// handed on to LibTiff.NET because the System.Drawing of Mono writes neither multi-page nor CCITT4 TIFF.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using BitMiracle.LibTiff.Classic;

namespace GdPictureStandIn
{
    public static class TiffFile
    {
        // Compression codes as GdPicture numbers them (TiffCompression).
        public const int Auto = -1, None = 1, CCITT3 = 3, CCITT4 = 4, LZW = 5, JPEG = 7, PackBits = 32773;

        public static bool IsTiff(byte[] data)
        {
            return data.Length > 4 && ((data[0] == 0x49 && data[1] == 0x49 && data[2] == 42) || (data[0] == 0x4D && data[1] == 0x4D && data[3] == 42));
        }

        public static List<Bitmap> Read(byte[] data, out int compression)
        {
            var pages = new List<Bitmap>();
            compression = None;
            using (var stream = new MemoryStream(data))
            using (Tiff tiff = Tiff.ClientOpen("in-memory", "r", stream, new TiffStream()))
            {
                if (tiff == null)
                    throw new InvalidDataException("Not a TIFF file.");
                FieldValue[] c = tiff.GetField(TiffTag.COMPRESSION);
                if (c != null)
                    compression = FromTiff((Compression)c[0].ToInt());
                short count = tiff.NumberOfDirectories();
                for (short i = 0; i < count; i++)
                {
                    tiff.SetDirectory(i);
                    int width = tiff.GetField(TiffTag.IMAGEWIDTH)[0].ToInt();
                    int height = tiff.GetField(TiffTag.IMAGELENGTH)[0].ToInt();
                    var raster = new int[width * height];
                    if (!tiff.ReadRGBAImageOriented(width, height, raster, Orientation.TOPLEFT))
                        throw new InvalidDataException("A TIFF page could not be read.");
                    // LibTiff packs A,B,G,R from the high byte down; System.Drawing wants A,R,G,B.
                    for (int p = 0; p < raster.Length; p++)
                    {
                        int v = raster[p];
                        raster[p] = (int)((uint)v & 0xFF00FF00) | ((v & 0xFF) << 16) | ((v >> 16) & 0xFF);
                    }
                    var page = new Bitmap(width, height, System.Drawing.Imaging.PixelFormat.Format32bppArgb);
                    Pixels.Write(page, raster);
                    FieldValue[] xres = tiff.GetField(TiffTag.XRESOLUTION), yres = tiff.GetField(TiffTag.YRESOLUTION);
                    if (xres != null && yres != null && xres[0].ToFloat() > 0 && yres[0].ToFloat() > 0)
                        page.SetResolution(xres[0].ToFloat(), yres[0].ToFloat());
                    pages.Add(page);
                }
            }
            return pages;
        }

        public static void Write(string path, IList<Bitmap> pages, int compression)
        {
            using (var stream = new MemoryStream())
            {
                Write(stream, pages, compression);
                File.WriteAllBytes(path, stream.ToArray());
            }
        }

        public static void Write(Stream output, IList<Bitmap> pages, int compression)
        {
            var buffer = new MemoryStream();
            using (Tiff tiff = Tiff.ClientOpen("in-memory", "w", buffer, new TiffStream()))
            {
                for (int i = 0; i < pages.Count; i++)
                {
                    WritePage(tiff, pages[i], compression, i, pages.Count);
                    tiff.WriteDirectory();
                }
                tiff.Flush();
                output.Write(buffer.ToArray(), 0, (int)buffer.Length);
            }
        }

        private static void WritePage(Tiff tiff, Bitmap page, int compression, int index, int count)
        {
            int width = page.Width, height = page.Height;
            int[] pixels = Pixels.Read(page);
            bool bitonal = Pixels.IsBitonal(page);
            if (compression == Auto)
                compression = bitonal ? CCITT4 : LZW;
            if ((compression == CCITT4 || compression == CCITT3) && !bitonal)
                compression = LZW;
            tiff.SetField(TiffTag.IMAGEWIDTH, width);
            tiff.SetField(TiffTag.IMAGELENGTH, height);
            tiff.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG);
            tiff.SetField(TiffTag.XRESOLUTION, page.HorizontalResolution > 0 ? (double)page.HorizontalResolution : 96.0);
            tiff.SetField(TiffTag.YRESOLUTION, page.VerticalResolution > 0 ? (double)page.VerticalResolution : 96.0);
            tiff.SetField(TiffTag.RESOLUTIONUNIT, ResUnit.INCH);
            if (count > 1)
            {
                tiff.SetField(TiffTag.SUBFILETYPE, FileType.PAGE);
                tiff.SetField(TiffTag.PAGENUMBER, index, count);
            }
            tiff.SetField(TiffTag.ROWSPERSTRIP, height);
            if (compression == CCITT4 || compression == CCITT3)
            {
                tiff.SetField(TiffTag.BITSPERSAMPLE, 1);
                tiff.SetField(TiffTag.SAMPLESPERPIXEL, 1);
                tiff.SetField(TiffTag.PHOTOMETRIC, Photometric.MINISWHITE);
                tiff.SetField(TiffTag.COMPRESSION, compression == CCITT4 ? Compression.CCITTFAX4 : Compression.CCITTFAX3);
                tiff.SetField(TiffTag.FILLORDER, FillOrder.MSB2LSB);
                var line = new byte[(width + 7) / 8];
                for (int y = 0; y < height; y++)
                {
                    Array.Clear(line, 0, line.Length);
                    for (int x = 0; x < width; x++)
                        if (Pixels.Luma(pixels[y * width + x]) < 128)
                            line[x >> 3] |= (byte)(0x80 >> (x & 7));
                    tiff.WriteScanline(line, y);
                }
                return;
            }
            tiff.SetField(TiffTag.BITSPERSAMPLE, 8);
            tiff.SetField(TiffTag.SAMPLESPERPIXEL, 3);
            tiff.SetField(TiffTag.PHOTOMETRIC, Photometric.RGB);
            tiff.SetField(TiffTag.COMPRESSION, ToTiff(compression));
            if (compression == JPEG)
            {
                tiff.SetField(TiffTag.JPEGQUALITY, 75);
                tiff.SetField(TiffTag.ROWSPERSTRIP, 8 * ((height + 7) / 8));
            }
            var rgb = new byte[width * 3];
            for (int y = 0; y < height; y++)
            {
                for (int x = 0; x < width; x++)
                {
                    int p = pixels[y * width + x];
                    rgb[x * 3] = (byte)(p >> 16);
                    rgb[x * 3 + 1] = (byte)(p >> 8);
                    rgb[x * 3 + 2] = (byte)p;
                }
                tiff.WriteScanline(rgb, y);
            }
        }

        private static Compression ToTiff(int compression)
        {
            switch (compression)
            {
                case LZW: return Compression.LZW;
                case JPEG: return Compression.JPEG;
                case PackBits: return Compression.PACKBITS;
                case CCITT4: return Compression.CCITTFAX4;
                case CCITT3: return Compression.CCITTFAX3;
                default: return Compression.NONE;
            }
        }

        private static int FromTiff(Compression compression)
        {
            switch (compression)
            {
                case Compression.LZW: return LZW;
                case Compression.JPEG: case Compression.OJPEG: return JPEG;
                case Compression.PACKBITS: return PackBits;
                case Compression.CCITTFAX4: return CCITT4;
                case Compression.CCITTFAX3: return CCITT3;
                default: return None;
            }
        }
    }
}
