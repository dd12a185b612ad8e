using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Text;
using System.Threading;
using System.Windows.Forms;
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
            var root = Layout(name);
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "初期設定.enc"), Path.Combine(root, "初期設定.enc"));
            Assert.Equal(0, Run(root));

            Assert.False(File.Exists(Path.Combine(root, "初期設定.txt")));
            var client = new WebClient { Credentials = new NetworkCredential("ftpuser", "ftppass") };
            Assert.Equal(File.ReadAllText(Path.Combine(root, "xml", name)), Encoding.UTF8.GetString(client.DownloadData("ftp://127.0.0.1/route/xml/" + name)));
        }
    }

    // Settings made by ftpup's own angou with a wrong password: angou keeps them when there is no
    // plain file to encrypt, and ftpup shows the refused login in one MsgBox and ends.
    [Fact]
    public void ShowsARefusedLoginAndUploadsNothing()
    {
        var name = Guid.NewGuid() + ".xml";
        var root = Layout(name);
        File.WriteAllText(Path.Combine(root, "初期設定.txt"), "http://localhost/gmap/\r\n127.0.0.1\r\nftpuser\r\nwrongpass\r\n/route\r\n");
        var angou = Type.GetType("ConsoleApplication1.ftpup, ftpup").GetMethod("angou");
        angou.Invoke(null, null);
        var enc = File.ReadAllBytes(Path.Combine(root, "初期設定.enc"));
        Assert.IsType<FileNotFoundException>(Assert.Throws<TargetInvocationException>(() => angou.Invoke(null, null)).InnerException);
        Assert.Equal(enc, File.ReadAllBytes(Path.Combine(root, "初期設定.enc")));

        Assert.Equal(1, Run(root));
        Assert.False(File.Exists(Path.Combine(root, "初期設定.txt")));
        var client = new WebClient { Credentials = new NetworkCredential("ftpuser", "ftppass") };
        Assert.Throws<WebException>(() => client.DownloadData("ftp://127.0.0.1/route/xml/" + name));
    }

    // A programs' folder whose booknameP.txt names the XML file name, which xml/ holds; FTP/ is
    // the working folder.
    static string Layout(string name)
    {
        var root = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
        Directory.CreateDirectory(Path.Combine(root, "FTP"));
        Directory.CreateDirectory(Path.Combine(root, "Excel"));
        Directory.CreateDirectory(Path.Combine(root, "xml"));
        File.WriteAllText(Path.Combine(root, "Excel", "booknameP.txt"), "\"Google.xlsm\"\r\n\"" + name + "\"\r\n", Encoding.ASCII);
        File.WriteAllText(Path.Combine(root, "xml", name), "<markers><marker id=\"" + Guid.NewGuid() + "\" /></markers>");
        Directory.SetCurrentDirectory(Path.Combine(root, "FTP"));
        return root;
    }

    // Runs ftpup in its own AppDomain, answering each MsgBox; fails on an exception that ends it or
    // on a run that does not end, and gives the number of MsgBoxes.
    static int Run(string root)
    {
        var domain = AppDomain.CreateDomain(root, null, AppDomain.CurrentDomain.SetupInformation);
        domain.SetData("boxes", 0);
        domain.DoCallBack(AnswerBoxes);
        Exception error = null;
        var run = new Thread(() =>
        {
            try { domain.ExecuteAssembly(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ftpup.exe")); }
            catch (Exception e) { error = e; }
        });
        run.Start();
        Assert.True(run.Join(60000), "ftpup did not end");
        var boxes = (int)domain.GetData("boxes");
        AppDomain.Unload(domain);
        Assert.Null(error);
        return boxes;
    }

    // In ftpup's AppDomain: answers each modal box that opens there with OK, counting it.
    static void AnswerBoxes()
    {
        new Thread(() =>
        {
            while (true)
            {
                foreach (var box in Application.OpenForms.Cast<Form>().ToArray())
                {
                    box.Invoke((Action)(() =>
                    {
                        if (box.Modal && box.DialogResult == DialogResult.None)
                        {
                            AppDomain.CurrentDomain.SetData("boxes", (int)AppDomain.CurrentDomain.GetData("boxes") + 1);
                            box.DialogResult = DialogResult.OK;
                        }
                    }));
                }
                Thread.Sleep(300);
            }
        }) { IsBackground = true }.Start();
    }
}
