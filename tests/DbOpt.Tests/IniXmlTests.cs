/*
 * Tests that IniXml keeps string, integer, double, object and font values across closing and
 * reopening the same file. It falls back to the given default, or null for objects and fonts, when
 * a key or section is absent. It starts empty over a file that is not XML, and a value written
 * then can be read back after reopening. xUnit builds a new instance for each test, so every test
 * gets its own temporary file name, which Dispose removes.
 */
using System;
using System.Drawing;
using System.IO;
using DbOpt;
using Xunit;

namespace DbOpt.Tests
{
    public class IniXmlTests : IDisposable
    {
        private readonly string _file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".xml");

        public void Dispose()
        {
            // File.Delete does not throw when the file was never created, so tests that write
            // nothing need no check here.
            File.Delete(_file);
        }

        [Fact]
        public void ValuesWrittenAndClosedAreReadBackFromTheFile()
        {
            using (IniXml ini = new IniXml(_file))
            {
                ini.WriteString("S", "Text", "接続");
                ini.WriteInteger("S", "Int", -42);
                ini.WriteDouble("S", "Double", 2.5);
                ini.WriteObject("S", "Point", new Point(3, 4));
                ini.WriteFont("S", "Font", new Font("DejaVu Sans", 11.5f, FontStyle.Bold));
            }
            using (IniXml ini = new IniXml(_file))
            {
                Assert.Equal("接続", ini.ReadString("S", "Text", ""));
                Assert.Equal(-42, ini.ReadInteger("S", "Int", 0));
                Assert.Equal(2.5, ini.ReadDouble("S", "Double", 0));
                Assert.Equal(new Point(3, 4), ini.ReadObject("S", "Point", typeof(Point)));
                Font font = ini.ReadFont("S", "Font");
                // Only the size and style of the font read back are compared, not its family name.
                Assert.Equal(11.5f, font.Size);
                Assert.Equal(FontStyle.Bold, font.Style);
            }
        }

        [Fact]
        public void MissingKeysGiveTheDefaultsAndNothing()
        {
            using (IniXml ini = new IniXml(_file))
            {
                // Writing another key makes section S exist. The next read then checks a missing
                // key inside an existing section, and the read from T checks a missing section.
                ini.WriteString("S", "Other", "x");
                Assert.Equal("def", ini.ReadString("S", "Text", "def"));
                Assert.Equal(7, ini.ReadInteger("T", "Int", 7));
                Assert.Null(ini.ReadObject("S", "Point", typeof(Point)));
                Assert.Null(ini.ReadFont("S", "Font"));
            }
        }

        [Fact]
        public void AnUnreadableFileStartsAnEmptyDocument()
        {
            File.WriteAllText(_file, "not xml");
            using (IniXml ini = new IniXml(_file))
            {
                Assert.Equal("def", ini.ReadString("S", "Text", "def"));
                ini.WriteString("S", "Text", "v");
            }
            using (IniXml ini = new IniXml(_file))
            {
                Assert.Equal("v", ini.ReadString("S", "Text", ""));
            }
        }
    }
}
