using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using Xunit;

public class FtpupTests
{
    // ftpup runs from FTP/ of a programs' folder laid out here, with the sample settings
    // (127.0.0.1, the account that .ci/run makes), once in its own AppDomain for each file.
    [Fact]
    public void UploadsTheRouteXmlFileToTheServer()
    {
        new TcpClient("127.0.0.1", 21).Close();
        foreach (var name in new[] { "route.xml", "plan2.xml" })
        {
            var root = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
            Directory.CreateDirectory(Path.Combine(root, "FTP"));
            Directory.CreateDirectory(Path.Combine(root, "Excel"));
            Directory.CreateDirectory(Path.Combine(root, "xml"));
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "初期設定.enc"), Path.Combine(root, "初期設定.enc"));
            File.WriteAllText(Path.Combine(root, "Excel", "booknameP.txt"), "\"Google.xlsm\"\r\n\"" + name + "\"\r\n", Encoding.ASCII);
            var text = "<markers><marker id=\"" + Guid.NewGuid() + "\" /></markers>";
            File.WriteAllText(Path.Combine(root, "xml", name), text);

            Directory.SetCurrentDirectory(Path.Combine(root, "FTP"));
            var domain = AppDomain.CreateDomain(name, null, AppDomain.CurrentDomain.SetupInformation);
            // ftpup shows a modal MsgBox when the upload fails: that counts as a failure, not a wait.
            var run = new Thread(() => domain.ExecuteAssembly(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ftpup.exe")));
            run.Start();
            Assert.True(run.Join(60000), "ftpup did not end");
            AppDomain.Unload(domain);

            Assert.False(File.Exists(Path.Combine(root, "初期設定.txt")));
            var client = new WebClient { Credentials = new NetworkCredential("ftpuser", "ftppass") };
            Assert.Equal(text, Encoding.UTF8.GetString(client.DownloadData("ftp://127.0.0.1/route/xml/" + name)));
        }
    }
}
