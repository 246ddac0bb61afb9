/*
 * Sends ASCII text commands over one communication interface and reads back either a line of text
 * or a fixed number of bytes. A caller sets a LAN endpoint with SetLanIf, then usually calls
 * ExecQuery, which runs SendCommand followed by RecieveResponse or RecieveData. Each send and
 * receive first calls Open, which opens the interface only while m_Opened is false, and then does
 * its I/O while holding m_CommLock. During a transfer m_Status is BUSY; a failure sets a negative
 * error status and closes the interface, so the next call opens it again.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Xml.Serialization;
using BRILAVEL.GENNECT.Setting;
namespace PPQ3100Importer
{
    /// <summary>
    /// Holds the interface type and two address fields; Clear fills them with the placeholders
    /// "none" and "---", both at construction and when CommManager.Clear resets the manager.
    /// </summary>
    public class CComSetting
    {
        public string if_type { get; set; }
        public string inf1 { set; get; }
        public string inf2 { set; get; }
        public CComSetting()
        {
            Clear();
        }

        public void Clear()
        {
            if_type = "none";
            inf1 = "---";
            inf2 = "---";
        }
    }
    public class CommManager
    {

        /// <summary>
        /// Negative values are errors and zero or above are not; the send and receive methods use
        /// this ordering so that they set BUSY only when no error status is already set.
        /// </summary>
        public enum ECOMMSTATUS
        {
            RECV_ERROR      = -4,
            SEND_ERROR      = -3,
            CONNECT_ERROR   = -2,
            ERROR           = -1,
            NONE            =  0,
            READY           =  1,
            BUSY            =  2
        }

        [XmlIgnore]
        public bool m_Opened { get; set; }
        [XmlIgnore]
        protected IComm m_CommIf = null;
        /// <summary>
        /// Marked volatile because it is written both inside and outside m_CommLock.
        /// </summary>
        public volatile ECOMMSTATUS m_Status;

        [XmlIgnore]
        public int m_timeout = 10;

        [XmlIgnore]
        public const int RECV_BUFF_SIZE = 0x0000ffff;
        public CComSetting m_CommSetting = new CComSetting();

        [XmlIgnore]
        protected object m_CommLock = new object();
        public CommManager()
        {
            m_Opened = false;
        }
        /// <summary>
        /// Closes the interface if one was set; it leaves m_Opened and m_Status as they are.
        /// </summary>
        ~CommManager()
        {
            if(m_CommIf != null)
            {
                m_CommIf.Close();
            }
        }

        /// <summary>
        /// Adopts the new CLanIf only when IpAddr parses as an IP address. On a parse failure it
        /// returns false and keeps the previous interface and settings. inf1 stores the parsed
        /// address's own string form, not the raw input.
        /// </summary>
        public bool SetLanIf(string IpAddr, int PortNo)
        {
            bool ret = false;

            CLanIf LanIf = new CLanIf();

            LanIf.IpAddr = IpAddr;
            LanIf.PortNo = PortNo;

            try
            {
                System.Net.IPAddress ipadr;
                if(System.Net.IPAddress.TryParse(IpAddr, out ipadr))
                {
                    m_CommIf = LanIf;

                    m_CommSetting.if_type = LanIf.GetOptionString("TYPE");
                    m_CommSetting.inf1 = ipadr.ToString();
                    m_CommSetting.inf2 = PortNo.ToString();
                    ret = true;
                }

            }
            catch (ArgumentNullException e)
            {
                LogWriter.PutLog("CCommTarget.SetLanIf: err: {0}", e.ToString());

            }
            catch (FormatException e)
            {
                LogWriter.PutLog("CCommTarget.SetLanIf: err: {0}", e.ToString());

            }
            catch (Exception e)
            {
                LogWriter.PutLog("CCommTarget.SetLanIf: err: {0}", e.ToString());

            }
            return ret;
        }

        /// <summary>
        /// Closes and drops the interface. After this, Open fails with CONNECT_ERROR until SetLanIf
        /// is called again. It always returns true.
        /// </summary>
        public bool Clear()
        {
            this.Close();
            m_CommIf = null;
            m_CommSetting.Clear();
            this.m_Status = ECOMMSTATUS.NONE;
            return true;
        }

        /// <summary>
        /// If m_Opened is already true it returns true without touching the interface. A successful
        /// open does not change m_Status; only a missing interface or a failed open sets
        /// CONNECT_ERROR.
        /// </summary>
        public bool Open()
        {
            if(m_CommIf == null)
            {
                this.m_Status = ECOMMSTATUS.CONNECT_ERROR;
                return false;
            }
            if (!m_Opened)
            {

                lock(this.m_CommLock)
                {
                    m_Opened = m_CommIf.Open(m_timeout);
                    LogWriter.PutLog("CCommTarget.Open: result: {0}", m_Opened);
                    if(!m_Opened)
                    {
                        this.m_Status = ECOMMSTATUS.CONNECT_ERROR;
                        return false;
                    }
                }

            }
            return m_Opened;
        }

        /// <summary>
        /// m_Opened is cleared even when the interface's Close reports failure, so the next Open
        /// will try again.
        /// </summary>
        public bool Close()
        {
            bool ret = false;
            if(m_CommIf == null)
            {
                return false;
            }
            lock (this.m_CommLock)
            {
                ret = m_CommIf.Close();
                LogWriter.PutLog("CCommTarget.Close: result: {0}", ret);
            }
            m_Opened = false;
            return ret;
        }
        /// <summary>
        /// Returns the number of bytes sent, or 0 if Open fails. For example, "*IDN?" plus CR LF is
        /// 7 bytes; if SendData reports fewer than 7, the status becomes SEND_ERROR and the
        /// interface closes. Otherwise the previous status is restored rather than set to READY.
        /// </summary>
        public int SendCommand(string Command)
        {
            int ret = 0;
            if (!this.Open())
            {
                return ret;
            }

            lock (this.m_CommLock)
            {
                ECOMMSTATUS old_status = this.m_Status;
                // An existing error status is kept instead of being overwritten by BUSY.
                this.m_Status = (old_status >= ECOMMSTATUS.NONE) ?
                    ECOMMSTATUS.BUSY : m_Status;

                byte[] send_str_bytes = System.Text.Encoding.ASCII.GetBytes(Command + "\r\n");

                ret = m_CommIf.SendData(send_str_bytes, send_str_bytes.GetLength(0));

                if (ret < send_str_bytes.GetLength(0))
                {
                    this.m_Status = ECOMMSTATUS.SEND_ERROR;
                    LogWriter.PutLog("CCommTarget.SendCommand: result: {0}", ret);
                    this.Close();
                }
                else
                {
                    this.m_Status = old_status;
                }
            }
            return ret;
        }

        /// <summary>
        /// Appends each chunk as ASCII text until the text contains CR LF. For example, "1.2"
        /// followed by "3\r\n" gives "1.23". Any bytes in the same chunk after the first CR LF are
        /// kept in the result. It returns an empty string if Open or any read fails.
        /// </summary>
        public string RecieveResponse()
        {
            byte[] recv_str_bytes = new byte[RECV_BUFF_SIZE];
            string recv_str = string.Empty;
            int result = 0;
            if (!this.Open())
            {
                return recv_str;
            }

            lock (this.m_CommLock)
            {
                this.m_Status = (m_Status >= ECOMMSTATUS.NONE) ?
                    ECOMMSTATUS.BUSY : m_Status;

                // 応答に"\r\n"が含まれるまでReadし続ける

                while (!recv_str.Contains("\r\n"))
                {
                    result = m_CommIf.RecieveData(ref recv_str_bytes, (recv_str_bytes.GetLength(0)));

                    // 応答が受信できなければエラー
                    if (result <= 0)
                    {
                        m_Status = ECOMMSTATUS.RECV_ERROR;
                        LogWriter.PutLog("RecieveResponse(): RecieveResponse(): Read Error");
                        LogWriter.PutLog("Clear incomplete data : " + recv_str);
                        recv_str = "";
                        Close();
                        break;
                    }
                    // 受信したデータの文字列化
                    recv_str += System.Text.Encoding.ASCII.GetString(recv_str_bytes, 0, result);
                }

                // Removes every CR and LF, not only the trailing pair, so a response containing
                // line breaks comes back joined into one line.
                recv_str = recv_str.Replace("\r", "").Replace("\n", "");
                if (m_Opened)
                {
                    // m_Opened is false here when a read failed and Close ran, so the RECV_ERROR
                    // status stays in place.
                    this.m_Status = ECOMMSTATUS.READY;
                }
            }

            return recv_str;
        }

        /// <summary>
        /// Reads until request_size bytes have arrived, asking only for the bytes still missing on
        /// each read. With a request of 10, one read of 10 returns recv_bytes itself; reads of 4
        /// and then 6 are copied into data_bytes at offsets 0 and 4.
        /// </summary>
        public byte[] RecieveData(int request_size)
        {
            byte[] data_bytes = new byte[request_size];
            byte[] recv_bytes = new byte[request_size];

            int result = 0;
            int resultsum = 0;
            int recv_size = 0;
            // 受信したバイト配列をコピーせず返す実装をしているため
            // 変数tempSizeについては未変更の値を保持しておく
            int tempSize = request_size;

            // 初期化
#pragma warning disable 168
            if (!this.Open())
            {
                return data_bytes;
            }
#pragma warning restore 168
            lock (this.m_CommLock)
            {
                this.m_Status = (m_Status >= ECOMMSTATUS.NONE) ?
                    ECOMMSTATUS.BUSY : m_Status;

                // 受信データを指定するまで処理
                while (request_size > 0)
                {
                    // データの受信
                    recv_size = m_CommIf.RecieveData(ref recv_bytes, request_size);
                    // A failed read sets resultsum to 0, so the final resize returns an empty
                    // array and drops any bytes that had already arrived.
                    if (recv_size <= 0)
                    {
                        m_Status = ECOMMSTATUS.RECV_ERROR;
                        LogWriter.PutLog("RecieveData(): IComm.RecieveData(): Read Error");
                        resultsum = 0;
                        Close();
                        break;
                    }

                    // 残りバイト数の変更
                    request_size -= recv_size;

                    // データをコピーして保持
                    if (recv_size == tempSize)
                    {
                        // 一度に全て受信できた時は、受信データをそのまま返す
                        data_bytes = recv_bytes;
                    }

                    else
                    {
                        // それ以外の時は、既存の配列にデータを結合する。
                        Array.Copy(recv_bytes, 0, data_bytes, resultsum, recv_size);
                    }

                    resultsum += recv_size;
                }
                LogWriter.PutLog("RecieveData(): IComm.RecieveData(): {0}byte", resultsum);
                if (m_Opened)
                {
                    this.m_Status = ECOMMSTATUS.READY;
                }
            }
            // 受信データを切り出す
            Array.Resize(ref data_bytes, resultsum);
            // Its length equals the requested size on success and is 0 on failure.
            return data_bytes;
        }

        /// <summary>
        /// Returns an empty string when the send reports 0 bytes, in which case nothing is read, or
        /// when the response could not be read.
        /// </summary>
        public string ExecQuery(string Query)
        {
            string RecString = string.Empty;

            LogWriter.PutLog("ExecQuery:Cmd=" + Query);


            if (this.SendCommand(Query) > 0)
            {
                RecString = this.RecieveResponse();
                if (RecString.Length == 0)
                {
                    LogWriter.PutLog("RecieveErr:Cmd=" + Query);
                }
                else
                {
                    LogWriter.PutLog("RecieveSuccess:Response=" + RecString);
                }
            }

            return RecString;
        }
        /// <summary>
        /// Sends the query and then collects rcv_size bytes in blocks. A send failure returns an
        /// empty array.
        /// </summary>
        public byte[] ExecQuery(string Query, int rcv_size)
        {
            // 変数を初期化
            int resultsum = 0;
            byte[] temp_bytes = new byte[rcv_size];
            LogWriter.PutLog("ExecQuery:Cmd=" + Query);
            // コマンド送信
            if(!(this.SendCommand(Query) > 0))
            {
                LogWriter.PutLog("ExecQuery.SendCommand: Err");
                Array.Resize(ref temp_bytes, resultsum);
                return temp_bytes;
            }
            int n = 0;
            int offset = 0;
            byte[] recv_bytes;
            // 第2引数分のデータ受信
            while (resultsum < rcv_size)
            {
                n = 0;
                // SPI側には処理としてWriteI2cReadで取得し最後にSPIコマンドを送っているが
                // OUTPUT:DATA?のフォーマットを作成できないため、OUTPUT:DATA?の処理を受ける
                n = Math.Min(1000000, rcv_size - resultsum);
                // Blocks are capped at 1,000,000 bytes. For example, 2,500,000 bytes are read as
                // 1,000,000, then 1,000,000, then 500,000.
                recv_bytes = RecieveData(n);
                // An empty block means RecieveData failed. The loop stops and returns the bytes
                // gathered in the earlier blocks, trimmed to resultsum.
                if (recv_bytes.Length == 0)
                {
                    LogWriter.PutLog("RecieveData: Err RetVal=" + recv_bytes.Length);
                    Close();
                    break;
                }
                LogWriter.PutLog("RecieveData: Success size=" + recv_bytes.Length);
                // 受信データのコピー
                offset = resultsum;
                // Each block lands right after the bytes already gathered, because offset equals
                // resultsum before the total is updated.
                recv_bytes.CopyTo(temp_bytes, offset);
                // 受信データサイズを集計
                resultsum += recv_bytes.Length;
            }

            Array.Resize(ref temp_bytes, resultsum);

            return temp_bytes;
        }
    }

}
