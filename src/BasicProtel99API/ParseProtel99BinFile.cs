/*
 * Walks a binary schematic file through one shared BinaryReader, checking each section's layout in
 * file order. beginParse checks the header, font table, parts library, document parameters, a
 * 16-byte block, a 24-byte sheet head and the sheet's object stream. Along the way it fills
 * lstHVLines from polylines (optionally also buses and template polylines) and lstSoloTxts from
 * labels. getCom2Desc stops after the parts library and returns a table built from library
 * references and option strings. Each object handler consumes one record and returns the next
 * record's type byte, or 0 on a short read, so dispatch loops chain records until a 255 END byte.
 */
using System;
using System.Text;
using System.IO;
using System.Collections;
using System.Text.RegularExpressions;
namespace BasicProtel99API
{
    /// <summary>
    /// 解析Protel99SE的二进制原理图文件
    /// Schematic Record Formats
    /// </summary>
    internal class ParseProtel99BinFile
    {
        /// <summary>
        /// 原理图文件的meta类型
        /// </summary>
        public enum PartMetaType
        {
            
            /// <summary>
            /// Each value is the type byte that comes before a record in the object streams; the
            /// dispatch switches compare the byte read from the file against these values cast to
            /// int.
            /// </summary>
            PART=1,
            PIN=2,
            SYMBOL=3,
            LABEL=4,
            BEZIER=5,
            POLYLINE=6,
            POLYGON=7,
            ELLIPSE=8,
            PIE=9,
            ROUNDRECTANGLE=10,
            ELLIPTICALARC=11,
            ARC=12,
            LINE=13,
            RECTANGLE=14,
            SHEETSYMBOL=15,
            SHEETNET=16,
            POWEROBJECT=17,
            PORT=18,
            SIMPROBE=19,
            SIMVECTOR=20,
            SIMSTIMULUS=21,
            NOERC=22,
            ERRORMARKER=23,
	        LAYOUTDIRECTIVE=24,
	        NETLABEL=25,
	        BUS=26,
	        WIRE=27,
	        TEXTFRAME=28,
	        JUNCTION=29,
	        IMAGE=30,
            SHEETNAME=32,
            SHEETFILENAME=33,
            DESIGNATOR=34,
            PARTTYPE=35,
            PARTDESCRIPTION=36,
            BUSENTRY=37,
            SHEETPARTFILENAME=38,
            TEMPLATE=39,
            /// <summary>
            /// 255 closes an object list; in verifySheet, verifySheetSymbol and verifyTemplate it
            /// is the only byte that ends a loop successfully, while 0 ends the loop as a failure.
            /// </summary>
            END=255

        };
        /// <summary>
        /// protel99原理图二进制文件的文件头
        /// </summary>
        private const string FileHead="DProtel for Windows - Schematic Capture Binary File Version 1.2 - 2.0";
        /// <summary>
        /// 字体表长度的首偏移
        /// </summary>
        private const int FontTableLenOffset = 73;
        /// <summary>
        /// 字体段的长度
        /// </summary>
        private const int FontSegLen=24;
        /// <summary>
        /// 串之间的分隔符是，用此隔开comment description和footprint
        /// </summary>
        private const string Delimiter = "|";
        /// <summary>
        /// 打开的二进制文件的读类
        /// </summary>
        private BinaryReader binReader;
        /// <summary>
        /// 所有的横竖电气连线
        /// </summary>
        public ArrayList lstHVLines;
        /// <summary>
        /// 所有的无连接的文本
        /// </summary>
        public ArrayList lstSoloTxts;
        /// <summary>
        /// 开始操作指定的原理图文件
        /// </summary>
        /// <param name="strFilePath">文件路径</param>
        /// <param name="flagBusAsLine">是否把总线行为认为是电气连线</param>
        /// <param name="flagGetObjInTemplate">是否要读取其模版中的所有线和文本</param>
        /// <param name="strErr">解析时的错误消息</param>
        /// <returns>不管成功与否结果都存储在成员变量里了</returns>
        public bool beginParse(string strFilePath, bool flagBusAsLine, bool flagGetObjInTemplate, out string strErr)
        {
            // Both result lists are replaced before any check runs, so results from an earlier
            // call are dropped even when this call fails at the first step.
            strErr = "";
            lstHVLines = new ArrayList();
            lstSoloTxts = new ArrayList();
            // A missing file is reported through strErr and a false return; errors raised by
            // File.Open below instead leave this method as exceptions.
            if (!File.Exists(strFilePath))
            {
                strErr = "原理图文件不存在，请检查文件路径";
                return false;
            }
            try
            {
                // File.Open with only a mode asks for read/write access with no sharing, so the
                // open fails if another process holds the file; the reader is kept in binReader
                // because every verify method below reads from it.
                binReader = new BinaryReader(File.Open(strFilePath, FileMode.Open));
            }
            catch (Exception ex)
            {
                throw (ex);
            }
            // The checks must run in this order: each one consumes its section's bytes and leaves
            // the stream at the start of the next section, so skipping or reordering one makes
            // every later check read the wrong bytes.
            if (!verifyFileVersion())
            {
                strErr = "您所选择的文件不是Protel99SE的二进制原理图文件";
                // Each failure path closes the reader before returning, which also closes the file
                // stream; ReadByte or ReadInt16 reaching the end of the file throws
                // EndOfStreamException rather than producing a false return.
                binReader.Close();
                return false;
            }
            if (!verifyFontTableFormat())
            {
                strErr = "文件格式错误：字体表格式不匹配";
                binReader.Close();
                return false;
            }
            if (!verifyPartsLib())
            {
                strErr = "文件格式错误：元件库格式不匹配";
                binReader.Close();
                return false;
            }
            if (!verifyDocPara())
            {
                strErr = "文件格式错误：图档参数格式不匹配";
                binReader.Close();
                return false;
            }
            if (!verifyFuture())
            {
                strErr = "文件格式错误：Future段格式不匹配";
                binReader.Close();
                return false;
            }
            if (!verifySheetHead())
            {
                strErr = "文件格式错误：SheetHead段格式不匹配";
                binReader.Close();
                return false;
            }
            // The sheet's object stream is where lines and texts are collected; the two flags
            // decide whether buses and template objects also add to those lists.
            if (!verifySheet(flagBusAsLine,flagGetObjInTemplate))
            {
                strErr = "文件格式错误：Sheet段格式不匹配";
                binReader.Close();
                return false;
            }
            // Success means every section parsed up to the sheet's END byte; nothing after that
            // byte is read.
            binReader.Close();
            return true;
        }
        /// <summary>
        /// 验证文件版本是否支持
        /// </summary>
        /// <returns>文件版本验证成功</returns>
        private bool verifyFileVersion()
        {
            // Guards against being called before a reader is open; beginParse and getCom2Desc both
            // assign one before calling this.
            if (binReader==null)
            {
                return false;
            }
            // The header string is 69 characters, so 69 bytes are read and decoded; a shorter file
            // yields a shorter string, which fails the comparison.
            byte[] head=binReader.ReadBytes(FileHead.Length);
            string header=Encoding.Default.GetString(head);
            if (!(header.Equals(FileHead)))
            {
                return false;
            }
            return true;
        }
        /// <summary>
        /// 验证字体表是否按规矩方正的加起来排成了条.
        /// </summary>
        /// <returns>字体标按照文档的描述正确加装的</returns>
        private bool verifyFontTableFormat()
        {
            
            //fast forwart to the Font Id Count
            int iByteOffset = FontTableLenOffset - FileHead.Length;
            // FontTableLenOffset is 73 and the header is 69 bytes, so the 4 bytes after the header
            // are skipped without checks to reach the font count.
            byte[] byTemp = binReader.ReadBytes(iByteOffset);
            // The font count is a single byte and the byte after it must be 0, so the count ranges
            // from 0 to 255; a nonzero second byte fails the table.
            int iFontCount = binReader.ReadByte();
            if (!checkZero())
            {
                return false;
            }
            // Each font entry is 8 fixed bytes followed by a length-prefixed name; with 2 fonts
            // the loop consumes 2 × (8 + 1 + name length) bytes.
            while (iFontCount>0)
            {
                byTemp = binReader.ReadBytes(8);
                if (byTemp.Length!=8)
                {
                    return false;
                }
                if (!verifyString())
                {
                    return false;
                }
                iFontCount--;
            }
            return true;
        }
        /// <summary>
        /// 验证元件库格式
        /// </summary>
        /// <returns>
        /// 元件库格式正确
        /// </returns>
        private bool verifyPartsLib()
        {
            // The part count is a signed 16-bit value; zero or a negative value skips the loop,
            // and the library then passes with nothing more read.
            int iPartCount = binReader.ReadInt16();
            bool flagRet = true;
            // Stops at the first part whose record fails, leaving the stream mid-record; that
            // false then ends beginParse with the library error message.
            while (iPartCount > 0 && flagRet!=false)
            {
                flagRet = verifyPartInfo();
                iPartCount--;
            }
            return flagRet;
        }
        /// <summary>
        /// 验证元件基本信息格式是否正确
        /// </summary>
        /// <returns></returns>
        private bool verifyPartInfo()
        {
            // Library reference names come first, each a length-prefixed string; a failed read
            // sets flagRet, but the method keeps reading, and the false reaches the return through
            // the meta loop condition.
            int iLibRefCount = binReader.ReadInt16();
            bool flagRet = true;
            while (iLibRefCount > 0 && flagRet!=false)
            {
                flagRet=verifyString();
                iLibRefCount--;
            }
            //跳过元件的Designator
            if (!verifyString())
            {
                return false;
            }
            //跳过元件信息段，其基本定义参看SchOptionRec结构
            int iOptionStrCount = 15;
            // Fifteen option strings follow the designator; a short read breaks out early and
            // leaves the counter above 0, which the check below turns into false.
            while (iOptionStrCount > 0)
            {
                if (!verifyString())
                {
                    break;
                }
                iOptionStrCount--;
            }
            if (iOptionStrCount > 0)
            {
                return false;
            }
            // The part's object lists are counted by a signed 16-bit value; each list starts with
            // 4 bytes that are skipped, then verifyPartMeta reads its three END-terminated chains.
            int iPartMeta = binReader.ReadInt16();
            for (int i = 0; i < iPartMeta && flagRet!=false; i++)
            {
                binReader.ReadBytes(4);
                flagRet=verifyPartMeta();
            }
            return flagRet;
        }
        /// <summary>
        /// 验证元件是否正确
        /// </summary>
        /// <returns></returns>
        private bool verifyPartMeta()
        {
            int iObjType = 0;
            bool flagRet = true;
            // Reads three object chains in a row, each ending in 255; every handler returns the
            // type byte of the record that follows it, which drives the next switch.
            for (int i = 0; i < 3 && flagRet!=false; i++)
            {
                iObjType = binReader.ReadByte();
                while (iObjType != (int)PartMetaType.END
                    && flagRet != false)
                {
                    // Only drawing primitives are accepted here; PART, any sheet-level type, or a
                    // 0 returned by a handler after a short read hits default and ends with false.
                    switch (iObjType)
                    {
                        case (int)PartMetaType.PIN:
                            iObjType = verifyPin();
                            break;
                        case (int)PartMetaType.SYMBOL:
                            iObjType = verifySymbol();
                            break;
                        case (int)PartMetaType.LABEL:
                            iObjType = verifyLabel();
                            break;
                        case (int)PartMetaType.BEZIER:
                            iObjType = verifyBezier();
                            break;
                        case (int)PartMetaType.POLYLINE:
                            iObjType = verifyPolyline();
                            break;
                        case (int)PartMetaType.POLYGON:
                            iObjType = verifyPolygon();
                            break;
                        case (int)PartMetaType.ELLIPSE:
                            iObjType = verifyEllipse();
                            break;
                        case (int)PartMetaType.PIE:
                            iObjType = verifyPie();
                            break;
                        case (int)PartMetaType.ELLIPTICALARC:
                            iObjType = verifyEllipticalArc();
                            break;
                        case (int)PartMetaType.ROUNDRECTANGLE:
                            iObjType = verifyRoundRectangle();
                            break;
                        case (int)PartMetaType.ARC:
                            iObjType = verifyArc();
                            break;
                        case (int)PartMetaType.LINE:
                            iObjType = verifyLine();
                            break;
                        case (int)PartMetaType.RECTANGLE:
                            iObjType = verifyRectangle();
                            break;
                        case (int)PartMetaType.END:
                            break;
                        default:
                            flagRet = false;
                            break;
                    }
                }
            }
            // Returns false when an unknown type byte or a short read sets flagRet to false.
            return flagRet;
        }
        /// <summary>
        /// 验证Sheet
        /// </summary>
        /// <returns>
        /// 解析sheet正常
        /// </returns>
        private bool verifySheet(bool flagBusAsLine,bool flagGetObjInTemplate)
        {
            int iObjType = 0;
            // This is the first type byte of the sheet stream; a 0 here ends the loop at once and
            // the sheet fails.
            iObjType = binReader.ReadByte();
            // ReadByte gives 0 to 255, so the loop runs while the byte is 1 to 254; handlers
            // return 0 for a short read and the default case returns 0 for an unknown type, and
            // both end the loop.
            while (iObjType != (int)PartMetaType.END
                && iObjType > 0)
            {
                switch (iObjType)
                {
                    case (int)PartMetaType.PIN:
                        iObjType = verifyPin();
                        break;
                    case (int)PartMetaType.SYMBOL:
                        iObjType = verifySymbol();
                        break;
                    case (int)PartMetaType.LABEL:
                        // Top-level labels are stored as SoloTxt entries holding their position
                        // and text.
                        iObjType = verifyLabel(lstSoloTxts);
                        break;
                    case (int)PartMetaType.BEZIER:
                        iObjType = verifyBezier();
                        break;
                    case (int)PartMetaType.POLYLINE:
                        // Top-level polylines go through PloyLine and contribute Line entries to
                        // lstHVLines.
                        iObjType = verifyPolyline(lstHVLines);
                        break;
                    case (int)PartMetaType.POLYGON:
                        iObjType = verifyPolygon();
                        break;
                    case (int)PartMetaType.ELLIPSE:
                        iObjType = verifyEllipse();
                        break;
                    case (int)PartMetaType.PIE:
                        iObjType = verifyPie();
                        break;
                    case (int)PartMetaType.ELLIPTICALARC:
                        iObjType = verifyEllipticalArc();
                        break;
                    case (int)PartMetaType.ROUNDRECTANGLE:
                        iObjType = verifyRoundRectangle();
                        break;
                    case (int)PartMetaType.ARC:
                        iObjType = verifyArc();
                        break;
                    case (int)PartMetaType.LINE:
                        iObjType = verifyLine();
                        break;
                    case (int)PartMetaType.RECTANGLE:
                        iObjType = verifyRectangle();
                        break;
                    case (int)PartMetaType.PART:
                        iObjType = verifyPart();
                        break;
                    case (int)PartMetaType.DESIGNATOR:
                        iObjType = verifyDesignator();
                        break;
                    case (int)PartMetaType.PARTTYPE:
                        iObjType = verifyPartType();
                        break;
                    case (int)PartMetaType.PARTDESCRIPTION:
                        iObjType = verifyPartDescription();
                        break;
                    case (int)PartMetaType.SHEETPARTFILENAME:
                        iObjType = verifySheetPartFileName();
                        break;
                    case (int)PartMetaType.POWEROBJECT:
                        iObjType = verifyPowerObject();
                        break;
                    case (int)PartMetaType.NETLABEL:
                        iObjType = verifyNetLabel();
                        break;
                    case (int)PartMetaType.WIRE:
                        iObjType = verifyWire();
                        break;
                    case (int)PartMetaType.PORT:
                        iObjType = verifyPort();
                        break;
                    case (int)PartMetaType.JUNCTION:
                        iObjType = verifyJunction();
                        break;
                    // Sheet symbols carry their own nested list of file-name, name and net
                    // records, which verifySheetSymbol reads up to its own END.
                    case (int)PartMetaType.SHEETSYMBOL:
                        iObjType = verifySheetSymbol();
                        break;
                    case (int)PartMetaType.BUSENTRY:
                        iObjType = verifyBusEntry();
                        break;
                    case (int)PartMetaType.BUS:
                        // With flagBusAsLine set, bus vertices are decoded like polyline points
                        // and added to lstHVLines; otherwise they are only skipped.
                        iObjType = flagBusAsLine?verifyBus(lstHVLines):verifyBus();
                        break;
                    case (int)PartMetaType.NOERC:
                        iObjType = verifyNoERC();
                        break;
                    case (int)PartMetaType.ERRORMARKER:
                        iObjType = verifyErrorMarker();
                        break;
                    case (int)PartMetaType.TEXTFRAME:
                        iObjType = verifyTextFrame();
                        break;
                    case (int)PartMetaType.IMAGE:
                        iObjType = verifyImage();
                        break;
                    // Templates hold nested labels, polylines and images; flagGetObjInTemplate
                    // decides whether those labels and polylines are collected.
                    case (int)PartMetaType.TEMPLATE:
                        iObjType = verifyTemplate(flagGetObjInTemplate);
                        break;
                    case (int)PartMetaType.SIMPROBE:
                        iObjType = verifySimProbe();
                        break;
                    case (int)PartMetaType.SIMSTIMULUS:
                         iObjType = verifySimStimulus();
                        break;
                    case (int)PartMetaType.SIMVECTOR:
                        iObjType = verifySimVector();
                        break;
                    case (int)PartMetaType.LAYOUTDIRECTIVE:
                        iObjType = verifyLayoutDirective();
                        break;
                    default:
                        // Types without a case here, such as SHEETNAME, SHEETFILENAME or SHEETNET
                        // outside a sheet symbol, stop the loop and fail the sheet, since without
                        // a handler the record's size is not known.
                        iObjType = 0;
                        break;
                }//switch
            }//while
            // Only a loop that stopped on 255 counts as success; a stop on 0 means a short read or
            // an unknown type somewhere in the stream.
            if (iObjType == (int)PartMetaType.END)
            {
                return true;
            }
            return false;
        }
        /// <summary>
        /// Label
        /// </summary>
        /// <param name="ls">返回解析出来的Sole Txt</param>
        /// <returns></returns>
        private int verifyLabel(ArrayList ls)
        {
            // A label record is 12 fixed bytes, a text string and the next type byte; only the
            // first four fixed bytes are decoded.
            byte[] byTemp = binReader.ReadBytes(12);
            if (byTemp.Length != 12)
            {
                return 0;
            }
            //获取1个Sole Txt　的起始位置
            byte[] byX=new byte[2];
            byX[0]=byTemp[0];
            byX[1]=byTemp[1];
            byte[] byY = new byte[2];
            byY[0] = byTemp[2];
            byY[1] = byTemp[3];
            // Each coordinate is two bytes converted in host byte order, which is little-endian on
            // common platforms: the bytes 16, 0, 32, 0 give x 16 and y 32.
            int x = BitConverter.ToUInt16(byX, 0);
            int y = BitConverter.ToUInt16(byY, 0);
            SoloTxt txt = new SoloTxt();
            txt.x = x;
            txt.y = y;
            // The text is decoded with Encoding.Default; a short read drops this label without
            // adding it and returns 0.
            if (!verifyString(out txt.txt))
            {
                return 0;
            }
            // The entry is added only after both the fixed bytes and the string were read in full.
            ls.Add(txt);
            return binReader.ReadByte();
        }
        /// <summary>
        /// LabelV
        /// </summary>
        /// <returns></returns>
        private int verifyLabel()
        {
            // Same layout as the recording overload, 12 bytes and one string, but nothing is kept.
            return verifyByteAndStr(12, 1);
        }
        /// <summary>
        /// Bezier
        /// </summary>
        /// <returns></returns>
        private int verifyBezier()
        {
            // 6 header bytes, a signed 16-bit point count, then 4 bytes per point; 3 points
            // consume 12 bytes before the next type byte.
            binReader.ReadBytes(6);
            int iPointCount = binReader.ReadInt16();
            int iLen=4;
            while (iPointCount > 0)
            {
                byte[] byTemp = binReader.ReadBytes(iLen);
                if (byTemp.Length != iLen)
                {
                    return 0;
                }
                iPointCount--;
            }
            return binReader.ReadByte();
        }
        /// <summary>
        /// PIE
        /// </summary>
        /// <returns></returns>
        private int verifyPie()
        { 
          // Fixed-size record: 29 bytes, no string, then the next type byte.
          return verifyByteAndStr(29,0);
        }
        /// <summary>
        /// Symbol
        /// </summary>
        /// <returns></returns>
        private int verifySymbol()
        {
            return verifyByteAndStr(14,0);
        }
        /// <summary>
        /// Pin
        /// </summary>
        /// <returns></returns>
        private int verifyPin()
        {
            // A pin is 17 fixed bytes and two strings; if the strings are 3 and 0 long, the record
            // takes 17 + 4 + 1 bytes before the type byte.
            return verifyByteAndStr(17, 2);
        }
        /// <summary>
        /// PloyLine
        /// </summary>
        /// <returns></returns>
        private int verifyPolyline(ArrayList lst)
        {
            // Vertices are gathered into a PloyLine so that its getHVLines result decides whether
            // its Line objects reach the shared list.
            PloyLine ploy = new PloyLine();
            // 7 header bytes come before the count here, one more than in bezier, wire and bus
            // records.
            binReader.ReadBytes(7);
            int iPointCount = binReader.ReadInt16();

            int iLen = 4;
            while (iPointCount > 0)
            {
                byte[] byTemp = binReader.ReadBytes(iLen);
                if (byTemp.Length != iLen)
                {
                    return 0;
                }
                byte[] byX=new byte[2];
                byX[0]=byTemp[0];
                byX[1]=byTemp[1];
                byte[] byY = new byte[2];
                byY[0] = byTemp[2];
                byY[1] = byTemp[3];
                // The first two bytes of each vertex are x and the next two y, read as unsigned
                // 16-bit values, so both range from 0 to 65535.
                int x = BitConverter.ToUInt16(byX,0);
                int y = BitConverter.ToUInt16(byY,0);
                ploy.addPoint(x,y);
                iPointCount--;
            }

            // Lines are copied only when getHVLines reports more than zero; a short read above
            // returns before this point, so a partly read polyline adds nothing.
            if (ploy.getHVLines() > 0)
            {
                foreach (Line li in ploy.lstLines)
                {
                    lst.Add(li);
                }
            }
            // The byte after the last vertex is the next record's type.
            return binReader.ReadByte();
        }
        /// <summary>
        /// PolyLine
        /// </summary>
        /// <returns></returns>
        private int verifyPolyline()
        {
            binReader.ReadBytes(7);
            int iPointCount = binReader.ReadInt16();
            // Reads all vertices in one call, so 5 points are 20 bytes; a short read returns 0 and
            // ends the caller's loop.
            int iLen = 4*iPointCount;
            byte[] byTemp = binReader.ReadBytes(iLen);
            if (byTemp.Length != iLen)
            {
                return 0;
            }
            return binReader.ReadByte();
        }
        /// <summary>
        /// EllipticalArc
        /// </summary>
        /// <returns></returns>
        private int verifyEllipticalArc()
        {
            return verifyByteAndStr(26,0);
        }
        /// <summary>
        /// Polygon
        /// </summary>
        /// <returns></returns>
        private int verifyPolygon()
        {
            // Polygons have 11 header bytes before the signed 16-bit point count, then 4 bytes per
            // point.
            binReader.ReadBytes(11);
            int iPointCount = binReader.ReadInt16();
            int iLen = 4;
            while (iPointCount > 0)
            {
                byte[] byTemp = binReader.ReadBytes(iLen);
                if (byTemp.Length != iLen)
                {
                    return 0;
                }
                iPointCount--;
            }
            return binReader.ReadByte();
        }
        /// <summary>
        /// Ellipse
        /// </summary>
        /// <returns></returns>
        private int verifyEllipse()
        {
            return verifyByteAndStr(19, 0);
        }
        /// <summary>
        /// RoundRectangle
        /// </summary>
        /// <returns></returns>
        private int verifyRoundRectangle()
        {
            return verifyByteAndStr(23, 0);
        }
        /// <summary>
        /// Arc
        /// </summary>
        /// <returns></returns>
        private int verifyArc()
        {
            return verifyByteAndStr(24,0);
        }
        /// <summary>
        /// Line
        /// </summary>
        /// <returns></returns>
        private int verifyLine()
        {
            return verifyByteAndStr(15, 0);
        }
        /// <summary>
        /// Rectangle
        /// </summary>
        /// <returns></returns>
        private int verifyRectangle()
        {
            return verifyByteAndStr(19,0);
        }
        /// <summary>
        /// Part
        /// </summary>
        /// <returns></returns>
        private int verifyPart()
        {
            // A part record is 14 fixed bytes and two strings.
            return verifyByteAndStr(14,2);
        }
        /// <summary>
        /// Designator
        /// </summary>
        /// <returns></returns>
        private int verifyDesignator()
        {
            return verifyByteAndStr(13, 1);
        }
        /// <summary>
        /// PartType
        /// </summary>
        /// <returns></returns>
        private int verifyPartType()
        {
            return verifyByteAndStr(13, 1);
        }
        /// <summary>
        /// PartDescription
        /// </summary>
        /// <returns></returns>
        private int verifyPartDescription()
        {
            return verifyByteAndStr(13, 1);
        }
        /// <summary>
        /// SheetPartFileName
        /// </summary>
        /// <returns></returns>
        private int verifySheetPartFileName()
        {
            return verifyByteAndStr(13, 1);
        }
        /// <summary>
        /// PowerObject
        /// </summary>
        /// <returns></returns>
        private int verifyPowerObject()
        {
            return verifyByteAndStr(11, 1);
        }
        /// <summary>
        /// NetLabel
        /// </summary>
        /// <returns></returns>
        private int verifyNetLabel()
        {
            return verifyByteAndStr(12, 1);
        }
        /// <summary>
        /// Wire
        /// </summary>
        /// <returns></returns>
        private int verifyWire()
        {
            // Wires have 6 header bytes, a point count and 4 bytes per point; the vertices are
            // skipped here, not collected.
            binReader.ReadBytes(6);
            int iPointCount = binReader.ReadInt16();
            int iLen = 4*iPointCount;
            byte[] byTemp = binReader.ReadBytes(iLen);
            if (byTemp.Length != iLen)
            {
                return 0;
            }
            return binReader.ReadByte();
        }
        /// <summary>
        /// Port
        /// </summary>
        /// <returns></returns>
        private int verifyPort()
        {
            // A port is 22 fixed bytes and one string.
            return verifyByteAndStr(22, 1);
        }
        /// <summary>
        /// Junction
        /// </summary>
        /// <returns></returns>
        private int verifyJunction()
        {
            return verifyByteAndStr(10, 0);
        }
        /// <summary>
        /// SheetFileName
        /// </summary>
        /// <returns></returns>
        private int verifySheetFileName()
        {
            return verifyByteAndStr(13, 1);
        }
        /// <summary>
        /// SheetName
        /// </summary>
        /// <returns></returns>
        private int verifySheetName()
        {
            return verifyByteAndStr(13, 1);
        }
        /// <summary>
        /// SheetNet
        /// </summary>
        /// <returns></returns>
        private int verifySheetNet()
        {
            return verifyByteAndStr(18, 1);
        }
        /// <summary>
        /// SheetSymbol
        /// </summary>
        /// <returns></returns>
        private int verifySheetSymbol()
        {
            // These are the 19 fixed bytes of the symbol itself; the byte returned is the type of
            // the first nested record, not a top-level one.
            int iRet=verifyByteAndStr(19, 0);
            if (iRet==0)
            {
                return 0;
            }
            // Nested records are limited to sheet file name, sheet name and sheet net; anything
            // else, or a 0 from a short read, ends with 0.
            while (iRet != (int)PartMetaType.END && iRet > 0)
            {
                switch (iRet)
                {
                    case (int)PartMetaType.SHEETFILENAME:
                        iRet = verifySheetFileName();
                        break;
                    case (int)PartMetaType.SHEETNAME:
                        iRet = verifySheetName();
                        break;
                    case (int)PartMetaType.SHEETNET:
                        iRet = verifySheetNet();
                        break;
                    default:
                        iRet = 0;
                        break;
                }
            }
            // After the nested END, the next byte is the type of the following top-level record.
            // For example, nested types 33, then 32, then 255, followed by 27, return 27, so
            // verifySheet continues with a wire.
            if (iRet == (int)PartMetaType.END)
            {
                return binReader.ReadByte();
            }
            return 0;

        }
        /// <summary>
        /// BusEntry
        /// </summary>
        /// <returns></returns>
        private int verifyBusEntry()
        {
            return verifyByteAndStr(14,0);
        }
        /// <summary>
        /// Bus
        /// </summary>
        /// <returns></returns>
        private int verifyBus()
        {
            
            // Same layout as a wire: 6 header bytes, a signed 16-bit count and 4 bytes per point,
            // skipped in one read.
            binReader.ReadBytes(6);
            int iCount = binReader.ReadInt16();
            int iLen = 4 * iCount;
            byte[] byTemp = binReader.ReadBytes(iLen);
            if (byTemp.Length != iLen)
            {
                return 0;
            }
            return binReader.ReadByte();
        }
        /// <summary>
        /// Bus
        /// </summary>
        /// <returns></returns>
        private int verifyBus(ArrayList lst)
        {
            // Decodes bus vertices like verifyPolyline(ArrayList) but after a 6-byte header,
            // adding any resulting Line objects to lst.
            PloyLine ploy = new PloyLine();
            binReader.ReadBytes(6);
            int iPointCount = binReader.ReadInt16();

            int iLen = 4;
            while (iPointCount > 0)
            {
                byte[] byTemp = binReader.ReadBytes(iLen);
                if (byTemp.Length != iLen)
                {
                    return 0;
                }
                byte[] byX = new byte[2];
                byX[0] = byTemp[0];
                byX[1] = byTemp[1];
                byte[] byY = new byte[2];
                byY[0] = byTemp[2];
                byY[1] = byTemp[3];
                int x = BitConverter.ToUInt16(byX, 0);
                int y = BitConverter.ToUInt16(byY, 0);
                ploy.addPoint(x, y);
                iPointCount--;
            }

            if (ploy.getHVLines() > 0)
            {
                foreach (Line li in ploy.lstLines)
                {
                    lst.Add(li);
                }
            }
            return binReader.ReadByte();
        }
        /// <summary>
        /// NoERC
        /// </summary>
        /// <returns></returns>
        private int verifyNoERC()
        {
            // NoERC and error marker records are both 9 fixed bytes with no string.
            return verifyByteAndStr(9,0);
        }
        /// <summary>
        /// ErrorMarker
        /// </summary>
        /// <returns></returns>
        private int verifyErrorMarker()
        {
            return verifyByteAndStr(9, 0);
        }
        /// <summary>
        /// TextFrame
        /// </summary>
        /// <returns></returns>
        private int verifyTextFrame()
        {
            // A text frame is 29 fixed bytes, a 16-bit unsigned text length, the text bytes, one
            // zero byte, then the next type byte.
            binReader.ReadBytes(29);
            int iLen=binReader.ReadUInt16();
            // A zero length, a short text read or a nonzero trailing byte all return 0, so
            // verifySheet fails on any of them.
            if (iLen > 0)
            {
                byte[] byTemp = binReader.ReadBytes(iLen);
                if (byTemp.Length == iLen)
                {
                    if (!checkZero())
                    {
                        return 0;
                    }
                    return binReader.ReadByte();
                }
            }
            return 0;
        }
        /// <summary>
        /// Image
        /// </summary>
        /// <returns></returns>
        private int verifyImage()
        {
            return verifyByteAndStr(16, 1);
        }
        /// <summary>
        /// Template
        /// </summary>
        /// <returns></returns>
        private int verifyTemplate(bool flagGetObjInTemplate)
        {
            // A template starts with a single string and no fixed bytes; the byte returned is the
            // type of its first nested record.
            int iRet = verifyByteAndStr(0, 1);
            if (iRet == 0)
            {
                return 0;
            }
            // Only labels, polylines and images may sit inside a template; the flag picks either
            // the collecting overloads or the skip-only ones.
            while (iRet != (int)PartMetaType.END && iRet > 0)
            {
                switch (iRet)
                {
                    case (int)PartMetaType.LABEL:
                        iRet = flagGetObjInTemplate?verifyLabel(lstSoloTxts):verifyLabel();
                        break;
                    case (int)PartMetaType.POLYLINE:
                        iRet = flagGetObjInTemplate?verifyPolyline(lstHVLines):verifyPolyline();
                        break;
                    case (int)PartMetaType.IMAGE:
                        iRet = verifyImage();
                        break;
                    default:
                        iRet = 0;
                        break;
                }
            }
            // As with sheet symbols, the byte after the nested END is the next top-level type.
            if (iRet == (int)PartMetaType.END)
            {
                return binReader.ReadByte();
            } 
            return 0;
        }
        /// <summary>
        /// SimProbe
        /// </summary>
        /// <returns></returns>
        private int verifySimProbe()
        {
            // The three simulation records share one layout: 9 fixed bytes and one string.
            return verifyByteAndStr(9, 1);
        }
        /// <summary>
        /// SimVector
        /// </summary>
        /// <returns></returns>
        private int verifySimVector()
        {
            return verifyByteAndStr(9, 1);
        }
        /// <summary>
        /// SimStimulus
        /// </summary>
        /// <returns></returns>
        private int verifySimStimulus()
        {
            return verifyByteAndStr(9, 1);
        }
        /// <summary>
        /// LayoutDirective
        /// </summary>
        /// <returns></returns>
        private int verifyLayoutDirective()
        {
            return verifyByteAndStr(16, 0);
        }
        /// <summary>
        /// verifyByteAndStr
        /// </summary>
        /// <param name="iByteNum"></param>
        /// <param name="iStrNum"></param>
        /// <returns></returns>
        private int verifyByteAndStr(int iByteNum,int iStrNum)
        {
            // Generic reader for records made of a fixed block plus length-prefixed strings; an
            // iByteNum of 0 reads no fixed block, which is how templates use it.
            byte[] byTemp = binReader.ReadBytes(iByteNum);
            // A short fixed block returns 0, which every caller treats as the end of its chain.
            if (byTemp.Length != iByteNum)
            {
                return 0;
            }
            while (iStrNum > 0)
            {
                if (!verifyString())
                {
                    return 0;
                }
                iStrNum--;
            }
            // Success returns the next record's type byte, from 0 to 255; a real 0 byte here is
            // treated as a failure by the loops, just like a short read.
            return binReader.ReadByte();
        }
        /// <summary>
        /// 读入一个byte并且判定它必须是零
        /// </summary>
        /// <returns></returns>
        private bool checkZero()
        {
            // Used where the format requires a zero byte: after the font count and after
            // text-frame text.
            byte byTemp = binReader.ReadByte();
            if (byTemp != 0)
            {
                return false;
            }
            return true;
        }
        /// <summary>
        /// 检查变长零长度字符串
        /// </summary>
        /// <returns>读到了符合此格式的字符串</returns>
        private bool verifyString()
        { 
            // Pascal-style string: one length byte (0 to 255), then that many bytes; a length of 0
            // is an empty string and consumes only the length byte.
            int iLen=binReader.ReadByte();
            if (iLen > 0)
            {
                byte[] byTemp = binReader.ReadBytes(iLen);
                // Returns false only when the file ends before the full text; the bytes are not
                // decoded.
                return (byTemp.Length==iLen);
            }
            return true;
        }
        /// <summary>
        /// 检查变长零长度字符串
        /// </summary>
        /// <returns>读到了符合此格式的字符串</returns>
        private bool verifyString(out string text)
        {
            int iLen = binReader.ReadByte();
            // text is set before any content is read, so callers get an empty string for length 0;
            // on a short read it holds the decoded partial bytes and the method returns false.
            text = "";
            if (iLen > 0)
            {
                byte[] byTemp = binReader.ReadBytes(iLen);
                text=Encoding.Default.GetString(byTemp);
                return (byTemp.Length == iLen);
            }
            return true;
        }
        /// <summary>
        /// 获取一个串
        /// Pascal的变长零长度字符串
        /// </summary>
        /// <returns></returns>
        private string getString()
        {
            // Reads the same Pascal-style string as verifyString but returns the decoded text,
            // without checking that all bytes were read.
            int iLen = binReader.ReadByte();
            if (iLen > 0)
            {
                byte[] byTemp = binReader.ReadBytes(iLen);
                return Encoding.Default.GetString(byTemp);
            }
            return "";
        }
        /// <summary>
        /// 验证图档的参数是否格式正确
        /// </summary>
        /// <returns>
        /// 图档的参数格式正确
        /// </returns>
        private bool verifyDocPara()
        {
            bool flagRet = true;
            // Document parameters are eight length-prefixed strings followed by 4 fixed bytes; the
            // loop stops at the first short string.
            for (int i = 0; i < 8 && flagRet != false; i++)
            {
                flagRet = verifyString();
            }
            if (!flagRet)
            {
                return false;
            }
            byte[] byTemp = binReader.ReadBytes(4);
            if (byTemp.Length != 4)
            {
                return false;
            }
            return true;
        }
        /// <summary>
        /// 验证Future段是否符合格式
        /// </summary>
        /// <returns>future 段符合格式</returns>
        private bool verifyFuture()
        {
            // A 16-byte block with no inner checks; only its full length is required.
            byte[] byTemp = binReader.ReadBytes(16);
            if (byTemp.Length != 16)
            {
                return false;
            }
            return true;
        }
        /// <summary>
        /// 验证SheetHead段是否符合格式
        /// </summary>
        /// <returns>SheetHead 段符合格式</returns>
        private bool verifySheetHead()
        {
            // The sheet head is read as FontSegLen (24) bytes and only its length is checked; the
            // object stream starts right after it.
            byte[] byTemp = binReader.ReadBytes(FontSegLen);
            if (byTemp.Length != FontSegLen)
            {
                return false;
            }
            return true;
        }
        /// <summary>
        /// 验证元件基本信息格式是否正确.获取所有的comment/description/footprint
        /// </summary>
        /// <returns></returns>
        private bool verifyPartInfo(ref Hashtable c2d)
        {
            // Creates the table if the caller passes null; entries accumulate across every part in
            // the library.
            if (c2d == null)
            {
                c2d = new Hashtable();
            }
            ArrayList lstLibRefs = new ArrayList();
            int iLibRefCount = binReader.ReadInt16();
            bool flagRet = true;
            string strTxt = "";
            while (iLibRefCount > 0 && flagRet != false)
            {
                // Library references are kept this time, since each one becomes the first part of
                // a key.
                flagRet = verifyString(out strTxt);
                if (!flagRet)
                {
                    break;
                }
                lstLibRefs.Add(strTxt);
                iLibRefCount--;
            }
            //跳过元件的Designator
            if (!verifyString())
            {
                return false;
            }
            //跳过元件信息段，其基本定义参看SchOptionRec结构,但是获得description/footprint/comment
            //所有用到SchOptionRec结构的地方有四个：
            //1.PIN
            //2.PART
            //3.PORT
            //4.SHEETSYMBOL

            int iOptionStrCount = 15;
            // Holds the non-empty strings among option strings 2 to 4; these become the middle
            // part of the keys.
            ArrayList lstDesFooter = new ArrayList();
            string strComment = "";
            string strText = "";
            string strKey = "";
            while (iOptionStrCount > 0)
            {
                if (!verifyString(out strText))
                {
                    break;
                }
                // The countdown maps to positions: 15 is the first option string, kept as the
                // value; 14 to 12 are strings 2 to 4; and 2 is string 14.
                if (iOptionStrCount == 15)
                {
                    strComment = strText;
                }
                else if (iOptionStrCount < 15 && iOptionStrCount > 11)
                {
                    if (!strText.Equals(""))
                    {
                        lstDesFooter.Add(strText);
                    }
                }
                else if (iOptionStrCount == 2)
                {
                    // Keys are built when string 14 is read, so lstDesFooter is already complete.
                    // For example, lib refs RES and RES2, strings 2 to 4 of 0805, empty and R, and
                    // string 14 of X give RES|0805|X, RES|R|X, RES2|0805|X and RES2|R|X, each
                    // mapped to the first option string.
                    foreach (string libRef in lstLibRefs)
                    {
                        foreach (string strD2F in lstDesFooter)
                        {
                            strKey=libRef+Delimiter+strD2F+Delimiter+strText;
                            // An existing key keeps its first comment; later parts producing the
                            // same key do not overwrite it.
                            if (!(c2d.ContainsKey(strKey)))
                            {
                                c2d.Add(strKey, strComment);
                            }
                        }
                    }
                }
                iOptionStrCount--;
            }
            // A short read anywhere in the 15 strings fails the part, even after some keys were
            // added.
            if (iOptionStrCount > 0)
            {
                return false;
            }
            // The part's object lists are still read so the stream reaches the next part; their
            // content is not collected.
            int iPartMeta = binReader.ReadInt16();
            for (int i = 0; i < iPartMeta && flagRet != false; i++)
            {
                binReader.ReadBytes(4);
                flagRet = verifyPartMeta();
            }
            return flagRet;
        }
        /// <summary>
        /// 解析protel99原理图中的元件库并获取每个元件的
        /// </summary>
        /// <param name="c2d"></param>
        /// <returns>解析正常</returns>
        private bool verifyPartsLib(ref Hashtable c2d)
        {
            if (c2d == null)
            {
                c2d = new Hashtable();
            }
            // Same loop as the non-collecting overload: a signed 16-bit part count, stopping at
            // the first failing part.
            int iPartCount = binReader.ReadInt16();
            bool flagRet = true;
            while (iPartCount > 0 && flagRet != false)
            {
                flagRet = verifyPartInfo(ref c2d);
                iPartCount--;
            }
            return flagRet;
        }
        /// <summary>
        /// 解析原理图二进制文件，只返回comment和description/footprint的对应
        /// </summary>
        /// <param name="strFilePath">文件路径</param>
        /// <param name="result">解析结果哈希表。key为comment+"|"+description+"|"+footprint
        ///                                        value 为comment。</param>
        /// <param name="strErr">解析时的错误消息</param>
        /// <returns></returns>
        public bool getCom2Desc(string strFilePath, out Hashtable result,out string strErr)
        {
            strErr = "";
            // result is assigned before any return, so it is a non-null table even when the method
            // returns false.
            result = new Hashtable();
            if (!File.Exists(strFilePath))
            {
                strErr = "原理图文件不存在，请检查文件所在位置。";
                return false;
            }
            try
            {
                // Unlike in beginParse, an open failure here becomes a false return with a message
                // instead of an exception.
                binReader = new BinaryReader(File.Open(strFilePath, FileMode.Open));
            }
            catch (Exception)
            {
                strErr = "无法打开原理图文件，可能已经被其他程序占用";
                return false;
            }
            if (!verifyFileVersion())
            {
                strErr = "您所选择的文件不是Protel99SE的二进制原理图文件，请重新选择";
                binReader.Close();
                return false;
            }
            if (!verifyFontTableFormat())
            {
                strErr = "文件格式错误：字体表格式不匹配";
                binReader.Close();
                return false;
            }
            // Only the header, font table and parts library are read; the sheet is not parsed
            // here, so lstHVLines and lstSoloTxts are left as they were.
            if (!verifyPartsLib(ref result))
            {
                strErr = "文件格式错误：元件库格式不匹配";
                binReader.Close();
                return false;
            }
            binReader.Close();
            return true;
        }
    }//类
}
//命名空间
