/*
 * Keeps settings in an XML file as a two-level tree of section and entry elements under a root
 * element. The file is read into memory when the object is constructed and written back by Save,
 * Close or Dispose. Each Write method finds the entry with FindNode, or creates it with
 * AppendNode, and then stores text in it. Each Read method looks the entry up and falls back to a
 * default or null when it is missing or cannot be parsed. Objects and fonts go through
 * XmlSerializer, and their serialized XML is kept as text inside the entry. All members share one
 * in-memory document, so nothing reaches disk until Save runs.
 */
using System;
using System.IO;
using System.Xml;
using System.Xml.Serialization;
using System.Drawing;

namespace DbOpt
{
    /// <summary>
    /// 設定ファイル (XML形式)
    /// </summary>
    public class IniXml : IDisposable
    {
        /// <summary>
        /// Disposed フラグ
        /// </summary>
        private bool disposed = false;

        /// <summary>
        /// リソースを破棄
        /// </summary>
		public void Dispose()
		{
			// Close runs only on this explicit path, so the document is saved when a using block
			// ends.
			this.Dispose( true );
			GC.SuppressFinalize(this);
		}

        /// <summary>
        /// リソースを破棄
        /// </summary>
        /// <param name="disposing">通常はTrue</param>
        private void Dispose( bool disposing )
		{
			// The flag makes a second Dispose call harmless, so the file is not saved twice.
			if( !this.disposed )
			{
				if( disposing )
				{
                    this.Close();
				}
			}
			this.disposed = true;
		}

        /// <summary>
        /// XML ドキュメント
        /// </summary>
        protected XmlDocument _xml = null;
        /// <summary>
        /// ドキュメントファイル名
        /// </summary>
        protected string _fname;

        /// <summary>
        /// ファイル名を指定してコンストラクタ
        /// </summary>
        /// <param name="fname"></param>
        public IniXml(string fname)
        {
            // The document is loaded here, so every Read and Write works on it from the start
            // without a separate open step.
            this.CreateXml(fname);
        }

        /// <summary>
        /// デフォルトコンストラクタ：Config.xml
        /// </summary>
        public IniXml()
        {
            // A relative name like this is resolved against the process's current directory.
            this.CreateXml("Config.xml");
        }


        /// <summary>
        /// 保存
        /// </summary>
        public void Save()
        {
            if (_xml != null)
            {
                // The settings give tab indentation, one element per line and normalized line
                // breaks, so the saved file stays readable by hand.
                XmlWriterSettings settings = new XmlWriterSettings();
                settings.Indent = true;
                settings.IndentChars = "\t";
                settings.NewLineHandling = NewLineHandling.Replace;
                settings.ConformanceLevel = ConformanceLevel.Document;
                
                // This creates or overwrites the file named at construction with the whole
                // in-memory document.
                using (XmlWriter writer = XmlWriter.Create(this._fname, settings))
                {
                    this._xml.Save(writer);
                }
            }
        }

        /// <summary>
        /// 閉じる
        /// </summary>
        public void Close()
        {
            if (_xml != null)
            {
                // Pending changes are flushed before the document is dropped. Afterwards Save does
                // nothing, and the Read and Write methods can no longer be used, since they
                // dereference the document.
                Save();
                _xml = null;
            }
        }

        /// <summary>
        /// XMLドキュメント作成
        /// </summary>
        /// <param name="fname"></param>
        private void CreateXml(string fname)
        {
            this._fname = fname;
            _xml = new XmlDocument();
            // With no resolver, loading does not fetch external DTDs or entities named in the
            // file.
            _xml.XmlResolver = null;
            if (File.Exists(this._fname))
            {
                try
                {
                    // A malformed or unreadable file is ignored here, and the object starts with
                    // whatever root the document ends up with.
                    this._xml.Load(this._fname);
                }
                catch { }
            }
            // A missing or unparseable file leaves no root element, so an empty Config root is
            // added. Every later lookup needs DocumentElement to be non-null.
            if (this._xml.DocumentElement == null)
            {
                this._xml.AppendChild(this._xml.CreateNode(XmlNodeType.Element, "Config", ""));
            }
            
        }

        /// <summary>
        /// ノードを探す
        /// </summary>
        /// <param name="sctn"></param>
        /// <param name="idnt"></param>
        /// <returns></returns>
        private XmlNode FindNode(string sctn, string idnt)
        {
            XmlNode xn, xm;
            XmlNode ret = null;

            // Both arguments are XPath expressions relative to the root. For example, sctn
            // "Window" and idnt "Width" match the first Config/Window/Width element, and any later
            // duplicates are ignored.
            xn = _xml.DocumentElement.SelectSingleNode(sctn);
            if (xn != null)
            {
                xm = xn.SelectSingleNode(idnt);
                if (xm != null)
                {
                    ret = xm;
                }
            }
            return ret;
        }

        private XmlNode AppendNode(string sctn, string idnt)
        {
            XmlNode xn, xm;

            // This is a get-or-create step at each level, so repeated writes to the same section
            // reuse one section element rather than adding siblings.
            xn = _xml.DocumentElement.SelectSingleNode(sctn);
            if (xn == null)
            {
                xn = _xml.CreateElement(sctn);
                _xml.DocumentElement.AppendChild(xn);
            }

            xm = xn.SelectSingleNode(idnt);
            if (xm == null)
            {
                xm = _xml.CreateElement(idnt);
                xn.AppendChild(xm);
            }
            return xm;
        }

        #region 文字列の読み書き

        /// <summary>
        /// 文字列書き込み
        /// </summary>
        /// <param name="sctn">セクション</param>
        /// <param name="idnt">識別子</param>
        /// <param name="value">書き込む値</param>
        public void WriteString(string sctn,string idnt,string value)
        {
            XmlNode xn = FindNode(sctn, idnt);
            if (xn == null)
            {
                xn = AppendNode(sctn, idnt);
            }
            // Setting InnerText replaces all of the entry's children with a single text node,
            // which also discards any CDATA child left by WriteObject.
            xn.InnerText = value;
        }

        /// <summary>
        /// 文字列を読み込む
        /// </summary>
        /// <param name="sctn"></param>
        /// <param name="idnt"></param>
        /// <param name="defVal"></param>
        /// <returns></returns>
        public string ReadString(string sctn, string idnt, string defVal)
        {
            XmlNode xn = null;
            string ret = defVal;
            xn = FindNode(sctn, idnt);
            if (xn != null)
            {
                ret = xn.InnerText;
            }
            return ret;
        }

        #endregion

        #region ダブル値の読み書き

        /// <summary>
        /// ダブル値の書き込み
        /// </summary>
        /// <param name="sctn"></param>
        /// <param name="idnt"></param>
        /// <param name="value"></param>
        public void WriteDouble(string sctn,string idnt,double value)
        {
            XmlNode xn = FindNode(sctn, idnt);
            if (xn == null)
            {
                xn = AppendNode(sctn, idnt);
            }
            // The number is formatted with the current culture, matching the culture-dependent
            // TryParse used in ReadDouble.
            xn.InnerText = value.ToString();
        }

        /// <summary>
        /// ダブル値を読み込む
        /// </summary>
        /// <param name="sctn"></param>
        /// <param name="idnt"></param>
        /// <param name="defVal"></param>
        /// <returns></returns>
        public double ReadDouble(string sctn, string idnt, double defVal)
        {
            XmlNode xn = null;
            double ret = defVal;
            xn = FindNode(sctn, idnt);
            if (xn != null)
            {
                // On failure TryParse sets ret to 0, so the default has to be restored. For
                // example, "abc" or an empty entry yields defVal, not 0.
                if (!double.TryParse(xn.InnerText, out ret)) ret = defVal;
            }
            return ret;
        }

        #endregion


        #region 32bit整数の読み書き

        /// <summary>
        /// 32bit 整数を書き込む
        /// </summary>
        /// <param name="sctn">セクション</param>
        /// <param name="idnt">識別子</param>
        /// <param name="value">書き込む値</param>
        public void WriteInteger(string sctn,string idnt,int value)
        {
            XmlNode xn = FindNode(sctn, idnt);
            if (xn == null)
            {
                xn = AppendNode(sctn, idnt);
            }
            xn.InnerText = value.ToString();
        }

        /// <summary>
        /// 32bit 整数を読み込む
        /// </summary>
        /// <param name="sctn">セクション</param>
        /// <param name="idnt">識別子</param>
        /// <param name="defVal">デフォルト値</param>
        /// <returns>整数値</returns>
        public int ReadInteger(string sctn, string idnt, int defVal)
        {
            XmlNode xn = null;
            int ret = defVal;
            xn = FindNode(sctn, idnt);
            if (xn != null)
            {
                // An out-of-range value such as "3000000000" also fails TryParse, and the default
                // is returned.
                if (!int.TryParse(xn.InnerText, out ret)) ret = defVal;
            }
            return ret;
        }
        #endregion

        #region オブジェクトの読み書き

        /// <summary>
        /// オブジェクト書き込み
        /// </summary>
        /// <param name="sctn">セクション</param>
        /// <param name="idnt">識別子</param>
        /// <param name="value">書き込むオブジェクト</param>
        public void WriteObject(string sctn,string idnt,object value)
        {
            // A null value leaves any stored value in place rather than clearing it.
            if (value == null)		return;
            XmlNode xn = FindNode(sctn, idnt);
            if (xn == null)
            {
                xn = AppendNode(sctn, idnt);
            }

            // The first write adds an empty CDATA section, so the serialized XML is stored as
            // character data instead of being escaped. Later writes reuse whatever first child
            // exists.
            if (xn.FirstChild == null)
            {
                XmlNode xnc = _xml.CreateCDataSection("");
                xn.AppendChild(xnc);
                xn = xnc;
            }
            else
            {
                xn = xn.FirstChild;
            }

            _WriteXmlSerial(xn, value);
        }

        /// <summary>
        /// オブジェクトの読み込み
        /// </summary>
        /// <param name="sctn">セクション</param>
        /// <param name="idnt">識別子</param>
        /// <param name="typ">読み込むオブジェクトの型（typeof）</param>
        /// <returns>読み込んだオブジェクト</returns>
        public object ReadObject(string sctn,string idnt,Type typ)
        {
            XmlNode xn = null;
            object obj = null;
            xn = FindNode(sctn, idnt);
            if (xn != null)
            {
                if (xn.FirstChild != null)
                {
                    // The entry element itself is passed, and its InnerText joins the text of all
                    // its children, including CDATA content. The result is null when the entry is
                    // empty or deserialization fails.
                    obj = _ReadXmlSerial(xn, typ);
                }
            }
            return obj;
        }

        #endregion

        #region 子ノードの処理

        private XmlNode _FindChild(XmlNode xn, string idnt)
        {
            // Unlike FindNode, this creates the child element and its CDATA section when they are
            // missing, even when called from ReadFont. It returns the inner node that holds the
            // value, not the element.
            XmlNode xm = xn.SelectSingleNode(idnt);
            if (xm == null)
            {
                xm = _xml.CreateElement(idnt);
                xn.AppendChild(xm);
            }

            xn = xm;
            if (xn.FirstChild == null)
            {
                xm = _xml.CreateCDataSection("");
                xn.AppendChild(xm);
                xn = xm;
            }
            else
            {
                xn = xn.FirstChild;
            }

            return xn;
        }

        #endregion

        #region Xmlシリアライザ/デシリアライザ

        private void _WriteXmlSerial(XmlNode xn, object obj)
        {
            using (MemoryStream stream = new MemoryStream())
            {
                StreamReader sr = new StreamReader(stream);
                try
                {
                    // The serializer works from the object's runtime type. A type that
                    // XmlSerializer cannot handle throws here.
                    XmlSerializer xmlserl = new XmlSerializer(obj.GetType());
                    xmlserl.Serialize(stream, obj);
                }
                catch (Exception ex)
                {
                    System.Diagnostics.Debug.WriteLine(ex.Message);
                    // The old value stays.
                    return;
                }

                // The stream is rewound so the reader sees the complete serialized text, including
                // its XML declaration.
                stream.Seek(0, SeekOrigin.Begin);
                // For a CDATA node this replaces the section's content, and for a text node it
                // replaces the text.
                xn.InnerText = sr.ReadToEnd();
            }
        }

        private object _ReadXmlSerial(XmlNode xn, Type typ)
        {
            object res = null;
            // A null type returns null, the same result as a failed read.
            if (typ == null)	return res;
            XmlSerializer xmlserl = new XmlSerializer(typ);
            MemoryStream stream = new MemoryStream();
            StreamWriter sw = new StreamWriter(stream);
            sw.Write(xn.InnerText);
            // Without this flush the buffered text might not reach the stream, and Deserialize
            // would see an empty or partial document.
            sw.Flush();
            stream.Seek(0, SeekOrigin.Begin);
            try
            {
                // Malformed or mismatched XML throws. The exception is swallowed, and res stays
                // null.
                res = xmlserl.Deserialize(stream);
            }
            catch
            {
            }
            stream.Dispose();
            return res;
        }

        #endregion

        #region Font の読み書き

        /// <summary>
        /// フォントを書き込む
        /// </summary>
        /// <param name="sctn">セクション</param>
        /// <param name="idnt">識別子</param>
        /// <param name="value">書き込むフォント</param>
        public void WriteFont(string sctn,string idnt,Font value)
        {
            if (value == null)		return;
            XmlNode xn, xm;
            xn = FindNode(sctn, idnt);
            if (xn == null)
            {
                xn = AppendNode(sctn, idnt);
            }

            // Name, Size and Style are stored as three separately serialized values in child
            // elements of the entry, so each can be read back with its own type.
            xm = _FindChild(xn, "Name");
            _WriteXmlSerial(xm, value.Name);

            xm = _FindChild(xn, "Size");
            _WriteXmlSerial(xm, value.Size);

            xm = _FindChild(xn, "Style");
            _WriteXmlSerial(xm, value.Style);
        }

        /// <summary>
        /// フォントを読み込む
        /// </summary>
        /// <param name="sctn">セクション</param>
        /// <param name="idnt">識別子</param>
        /// <returns>読み込んだフォント</returns>
        public Font ReadFont(string sctn,string idnt)
        {
            XmlNode xn, xm;
            Font font = null;
            try
            {
                xn = FindNode(sctn, idnt);
                if (xn != null)
                {
                    string name = "";
                    float size = 0;
                    FontStyle style = FontStyle.Regular;

                    xm = _FindChild(xn, "Name");
                    // The initial values of the locals only supply the types string, float and
                    // FontStyle for deserialization.
                    name = (string)_ReadXmlSerial(xm, name.GetType());

                    xm = _FindChild(xn, "Size");
                    // If the Size child is empty or unreadable, the call returns null. Unboxing
                    // null to float then throws, and the catch below makes ReadFont return null.
                    size = (float)_ReadXmlSerial(xm, size.GetType());

                    xm = _FindChild(xn, "Style");
                    style = (FontStyle)_ReadXmlSerial(xm, style.GetType());

                    // The Font constructor rejects a size of 0 or less by throwing, which is also
                    // caught, so any missing or invalid part gives a null font.
                    font = new Font(name, size, style);
                }
            }
            catch
            {
            }
            return font;
        }
        #endregion

	}
}
