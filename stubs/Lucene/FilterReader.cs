// Stands in for Evvovo.FenmeNo.BRL.IFilter.FilterReader, the reader over the Windows IFilter text
// extractors that BRL.FullTxtSearch indexes files through. IFilter can't be had here: the file is read as plain
// text (UTF-8 or UTF-16 with a byte-order mark, else UTF-8 when it decodes as such, else GB2312).
using System.IO;
using System.Text;

namespace Evvovo.FenmeNo.BRL.IFilter
{
    public class FilterReader : StringReader
    {
        public FilterReader(string fileName) : base(ReadText(fileName)) { }

        private static string ReadText(string fileName)
        {
            byte[] bytes = File.ReadAllBytes(fileName);
            try
            {
                using (StreamReader reader = new StreamReader(new MemoryStream(bytes), new UTF8Encoding(false, true), true))
                    return reader.ReadToEnd();
            }
            catch (DecoderFallbackException)
            {
                return Encoding.GetEncoding("gb2312").GetString(bytes);
            }
        }
    }
}
