/*
 * Uploads one file to an FTP server using settings kept in an encrypted file. Main decrypts the
 * settings with ReAngou, reads them, and deletes the plaintext copy. It then logs in over the raw
 * socket through SendData to check the credentials and read the home directory from the PWD reply.
 * After quitting that session, it sends the file on a separate FtpWebRequest connection.
 * EncryptFile and DecryptFile both get their key and IV from GenerateKeyFromPassword, so a file
 * encrypted with one password decrypts only with the same password.
 */
using System;
using System.Collections;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Security.Cryptography;
using System.Text;
using Microsoft.VisualBasic;

namespace ConsoleApplication1
{
    internal static class ftpup
    {
        /// <summary>
        /// Shared by Main and SendData for the single control session; once closed in Main it is
        /// not reopened.
        /// </summary>
        private static Socket sc = new Socket(AddressFamily.InterNetwork,
            SocketType.Stream,
            ProtocolType.Tcp);

        /// <summary>
        /// Used by both ReAngou and angou, so decryption derives the same key and IV that
        /// encryption used.
        /// </summary>
        private static string password = "<encryption-password>";

        [STAThread]
        public static void Main()
        {
            ArrayList settings = new ArrayList();
            ArrayList booknameP = new ArrayList();
            string[] get_dir = null;
            string booknamePLine = "";

            //—=–= booknameP.txtを読み込む —=–=

            using (StreamReader my_streamreader = new StreamReader("../Excel/booknameP.txt", Encoding.GetEncoding("shift-jis")))
            {
                booknamePLine = my_streamreader.ReadLine();

                while (booknamePLine != null)
                {
                    booknameP.Add(booknamePLine);
                    booknamePLine = my_streamreader.ReadLine();
                }
            }

            // Index 1 is the second line of booknameP.txt and holds the file name to upload, with
            // its double quotes removed; the file needs at least two lines.
            booknameP[1] = Convert.ToString(booknameP[1]).Replace("\"", "");
            // Must run before the read below, because it is what creates 初期設定.txt from the .enc
            // file.
            ReAngou();

            //—=–= 初期設定.txtを読み込む=–= —=–=
            string r = "";
            using (StreamReader objReader = new StreamReader("..\\初期設定.txt", Encoding.GetEncoding("Shift_JIS")))
            {
                r = objReader.ReadLine();
                while (r != null)
                {
                    settings.Add(r);
                    r = objReader.ReadLine();
                }
            }

            // The plaintext settings are deleted as soon as they are in memory, so only the .enc
            // copy stays on disk.
            File.Delete("..\\初期設定.txt");
            for (int i = 0; i <= settings.Count - 1; i++)
            {
                // Index 3 is the FTP password, so it is masked on the console; the other settings
                // are host (1), user (2) and a remote subfolder (4).
                Console.WriteLine(i == 3 ? (object)"********" : settings[i]);
            }

            try
            {
                // Only the first resolved address is tried, on the standard FTP control port 21.
                IPAddress[] ipAry = Dns.GetHostEntry(Convert.ToString(settings[1])).AddressList;
                IPEndPoint ep = new IPEndPoint(ipAry[0], 21);
                sc.Connect(ep);

                // An empty command sends nothing, so this call only reads the server's greeting.
                SendData("");
                SendData("USER " + Convert.ToString(settings[2]));
                string result_str = SendData("PASS " + Convert.ToString(settings[3]));
                // 230 is the FTP reply for a successful login; any other reply is thrown so the
                // catch shows it.
                if (!result_str.StartsWith("230"))
                {
                    throw new Exception(result_str);
                }
                result_str = SendData("PWD");
                // A reply such as 257 "/home/u" is current directory splits on quotes into three
                // parts, so get_dir[1] is /home/u.
                get_dir = result_str.Split('"');
            }
            catch (Exception ex)
            {
                Interaction.MsgBox(ex.Message, MsgBoxStyle.Exclamation);
                //接続かログインができなければ、送らずに終わる
                sc.Close();
                return;
            }
            // This session was only needed to check the login and learn the directory; the upload
            // below opens its own connection.
            SendData("QUIT");
            sc.Shutdown(SocketShutdown.Both);
            sc.Close();

            //—=–= お手盛りFTP が始まるでよ。=–= —=–=

            string filePath = "..\\xml\\" + Convert.ToString(booknameP[1]);
            Uri uri = new Uri("ftp://" + Convert.ToString(settings[1]) + "/" + get_dir[1] + Convert.ToString(settings[4]) + "/xml/" + Convert.ToString(booknameP[1]));

            try
            {
                //FtpWebRequest オブジェクトの作成
                FtpWebRequest ftpReq =
                    (FtpWebRequest)WebRequest.Create(uri);
                //ログインユーザー名、パスワードを指定
                ftpReq.Credentials = new NetworkCredential(Convert.ToString(settings[2]), Convert.ToString(settings[3]));
                //MethodにSTORを設定
                ftpReq.Method = WebRequestMethods.Ftp.UploadFile;
                //バックグラウンドで制御用のポートを開いたままにする
                ftpReq.KeepAlive = true;
                //アスキー指定
                ftpReq.UseBinary = false;
                //パッシブモード
                ftpReq.UsePassive = true;
                //送信ストリームを取得
                Stream reqStrm = ftpReq.GetRequestStream();
                //送信するファイルを開く
                FileStream fs = new FileStream(
                    filePath,
                    FileMode.Open,
                    FileAccess.Read);
                //ファイルを送信ストリームにコピーする
                byte[] buffer = new byte[1024];
                int readSize;
                while (true)
                {
                    readSize = fs.Read(buffer, 0, buffer.Length);
                    // Read returns 0 only at end of file, so the loop copies the file in chunks of
                    // up to 1024 bytes.
                    if (readSize == 0)
                    {
                        break;
                    }
                    reqStrm.Write(buffer, 0, readSize);
                }
                //FileStreamを閉じる
                fs.Close();
                //RequestStreamを閉じる
                reqStrm.Close();
                //FtpWebResponseを取得
                FtpWebResponse respFTPUp =
                    (FtpWebResponse)ftpReq.GetResponse();

                respFTPUp.Close();
            }
            catch (Exception ex)
            {
                Interaction.MsgBox(ex.Message, MsgBoxStyle.Exclamation);
            }
        }

        /// <summary>
        /// Sends one command with CRLF appended, then gathers reply bytes until a complete final
        /// reply line has arrived.
        /// </summary>
        private static string SendData(string data)
        {
            byte[] cmdBuf = new byte[257];
            int rcvLen;
            string strRcv = null;

            if (!string.IsNullOrEmpty(data))
            {
                byte[] c = Encoding.ASCII.GetBytes(data + "\r\n");
                sc.Send(c);
                if (data.StartsWith("PASS"))
                {
                    data = "PASS ********";
                }
            }
            while (true)
            {
                cmdBuf.Initialize();
                rcvLen = sc.Receive(cmdBuf);
                strRcv += Encoding.ASCII.GetString(cmdBuf, 0, rcvLen);

                // When no more bytes are waiting, the text so far is checked. Because a reply ends
                // in CRLF, the last split element is empty, so lines[Length-2] is the last full
                // line. FTP marks the last line of a multi-line reply with a space after the
                // three-digit code (123 text) and the earlier lines with a hyphen (123-text).
                if (sc.Available == 0)
                {
                    string[] lines = Strings.Split(strRcv, "\r\n");
                    if (lines[lines.Length - 2].Substring(3, 1) == " ")
                    {
                        break;
                    }
                }
            }
            return strRcv;
        }

        //設定ファイルを復号化する
        public static void ReAngou()
        {
            DecryptFile("..\\初期設定.enc", "..\\初期設定.txt", password);
        }

        //設定ファイルを暗号化する
        public static void angou()
        {
            EncryptFile("..\\初期設定.txt", "..\\初期設定.enc", password);
            // The plaintext is removed only after the encrypted copy has been written.
            File.Delete("..\\初期設定.txt");
        }

        //パスワードから鍵を生成するための関数
        private static void GenerateKeyFromPassword(
            string password,
            int keySize,
            ref byte[] key,
            int blockSize,
            ref byte[] iv)
        {
            byte[] salt = Encoding.UTF8.GetBytes("<salt-at-least-8-bytes>");

            Rfc2898DeriveBytes deriveBytes =
                new Rfc2898DeriveBytes(
                    password, salt);
            // Key and IV come one after the other from the same PBKDF2 stream. With
            // RijndaelManaged defaults of 256-bit key and 128-bit block, that is 32 key bytes and
            // then 16 IV bytes.
            deriveBytes.IterationCount = 1000;
            key = deriveBytes.GetBytes(keySize / 8);
            iv = deriveBytes.GetBytes(blockSize / 8);
        }

        //暗号化ファイルを生成する
        public static void EncryptFile(
            string sourceFile,
            string destFile,
            string password)
        {
            RijndaelManaged rijndael = new RijndaelManaged();
            byte[] iv = null, key = null;

            GenerateKeyFromPassword(password, rijndael.KeySize, ref key, rijndael.BlockSize, ref iv);
            rijndael.Key = key;
            rijndael.IV = iv;
            //暗号化するファイルを先に開く: ないときは暗号化ファイルをそのまま残す
            FileStream fileStreamReader = new FileStream(sourceFile, FileMode.Open, FileAccess.Read);
            FileStream fileStreamWriter = new FileStream(destFile, FileMode.Create, FileAccess.Write);
            ICryptoTransform cryptor = rijndael.CreateEncryptor();
            CryptoStream cryptStream = new CryptoStream(fileStreamWriter, cryptor, CryptoStreamMode.Write);

            byte[] buffer = new byte[1024];
            int readSize;
            while (true)
            {
                readSize = fileStreamReader.Read(buffer, 0, buffer.Length);
                if (readSize == 0)
                {
                    break;
                }
                cryptStream.Write(buffer, 0, readSize);
            }
            fileStreamReader.Close();
            // Closing the CryptoStream writes the final padded block; the file would be cut short
            // without it.
            cryptStream.Close();
            cryptor.Dispose();
            fileStreamWriter.Close();
        }

        //暗号化ファイルを復号化する
        public static void DecryptFile(
            string sourceFile,
            string destFile,
            string password)
        {
            RijndaelManaged rijndael = new RijndaelManaged();
            byte[] iv = null, key = null;

            GenerateKeyFromPassword(password, rijndael.KeySize, ref key, rijndael.BlockSize, ref iv);
            rijndael.Key = key;
            rijndael.IV = iv;

            FileStream fileStreamReader = new FileStream(sourceFile, FileMode.Open, FileAccess.Read);
            ICryptoTransform cryptor = rijndael.CreateDecryptor();
            CryptoStream cryptStream = new CryptoStream(fileStreamReader, cryptor, CryptoStreamMode.Read);
            FileStream fileStreamWriter = new FileStream(destFile, FileMode.Create, FileAccess.Write);
            byte[] buffer = new byte[1024];
            int readSize;
            while (true)
            {
                // Padding is checked and removed on the last block, so a wrong password or a
                // damaged file can throw CryptographicException here.
                readSize = cryptStream.Read(buffer, 0, buffer.Length);
                if (readSize == 0)
                {
                    break;
                }
                fileStreamWriter.Write(buffer, 0, readSize);
            }
            fileStreamWriter.Close();
            cryptStream.Close();
            cryptor.Dispose();
            fileStreamReader.Close();
        }
    }
}
