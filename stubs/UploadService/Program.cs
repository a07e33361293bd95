// A small working stand-in for the image upload service that part 002 posts to, which can't be had
// here. It listens on a loopback port and takes requests in proxy form (the full URL in the request
// line), so the plug-in reaches it through the http_proxy variable. A multipart POST, ended by its
// closing delimiter, with the fields key, optimage, optsize and fileupload is kept in a folder
// (scaled to fit inside optsize's WIDTHXHEIGHT when optimage is 1) and answered with XML whose
// image_link holds the kept file's URL; a GET of that URL serves the file back.
// Usage: UploadService.exe [port] (default 8089).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;

namespace UploadService
{
    public static class Program
    {
        private static readonly string folder = Path.Combine(Path.GetTempPath(), "UploadService");
        private static int port;

        public static void Main(string[] args)
        {
            port = args.Length > 0 ? int.Parse(args[0]) : 8089;
            Directory.CreateDirectory(folder);
            var listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            Console.WriteLine("Listening on http://127.0.0.1:{0}/", port);
            while (true)
            {
                using (var client = listener.AcceptTcpClient())
                using (var stream = client.GetStream())
                {
                    try
                    {
                        Serve(stream);
                    }
                    catch (Exception ex)
                    {
                        Console.WriteLine("Error: " + ex.Message);
                        Respond(stream, "400 Bad Request", "text/plain", Encoding.ASCII.GetBytes(ex.Message));
                    }
                }
            }
        }

        private static void Serve(NetworkStream stream)
        {
            string head = ReadHead(stream);
            string[] requestLine = head.Split(new[] { "\r\n" }, StringSplitOptions.None)[0].Split(' ');
            var headers = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            foreach (string line in head.Split(new[] { "\r\n" }, StringSplitOptions.RemoveEmptyEntries))
            {
                int colon = line.IndexOf(':');
                if (colon > 0)
                {
                    headers[line.Substring(0, colon).Trim()] = line.Substring(colon + 1).Trim();
                }
            }

            string path = requestLine[1].StartsWith("http://") ? new Uri(requestLine[1]).AbsolutePath : requestLine[1];
            if (requestLine[0] == "GET")
            {
                string file = Path.Combine(folder, Path.GetFileName(path));
                if (path.StartsWith("/files/") && File.Exists(file))
                {
                    Respond(stream, "200 OK", "image/jpeg", File.ReadAllBytes(file));
                }
                else
                {
                    Respond(stream, "404 Not Found", "text/plain", Encoding.ASCII.GetBytes("not found"));
                }
                return;
            }

            byte[] body = new byte[int.Parse(headers["Content-Length"])];
            for (int read = 0; read < body.Length;)
            {
                int n = stream.Read(body, read, body.Length - read);
                if (n == 0) throw new IOException("request body ended early");
                read += n;
            }

            string boundary = headers["Content-Type"].Substring(headers["Content-Type"].IndexOf("boundary=") + 9).Trim('"');
            if (IndexOf(body, Encoding.ASCII.GetBytes("--" + boundary + "--"), 0) < 0) throw new InvalidDataException("no closing delimiter");
            var fields = new Dictionary<string, string>();
            byte[] upload = null;
            string uploadName = null;
            foreach (var part in SplitParts(body, boundary))
            {
                string partHead = Encoding.UTF8.GetString(part.Key);
                string name = Attribute(partHead, "name");
                if (name == "fileupload")
                {
                    uploadName = Path.GetFileName(Attribute(partHead, "filename"));
                    upload = part.Value;
                }
                else if (name != null)
                {
                    fields[name] = Encoding.UTF8.GetString(part.Value);
                }
            }

            if (upload == null) throw new InvalidDataException("no fileupload field");
            string kept = Guid.NewGuid().ToString("N") + "_" + uploadName;
            string optsize = fields.ContainsKey("optsize") ? fields["optsize"] : string.Empty;
            if (fields.ContainsKey("optimage") && fields["optimage"] == "1" && optsize.Contains("X"))
            {
                string[] size = optsize.Split('X');
                SaveScaled(upload, Path.Combine(folder, kept), int.Parse(size[0]), int.Parse(size[1]));
            }
            else
            {
                File.WriteAllBytes(Path.Combine(folder, kept), upload);
            }

            string link = string.Format("http://127.0.0.1:{0}/files/{1}", port, Uri.EscapeDataString(kept));
            Console.WriteLine("Received {0} ({1} bytes), optimage={2}, optsize={3}: kept as {4}", uploadName, upload.Length,
                fields.ContainsKey("optimage") ? fields["optimage"] : string.Empty, optsize, Path.Combine(folder, kept));
            string xml = "<?xml version=\"1.0\" encoding=\"utf-8\"?>\n<links>\n<image_link>" + System.Security.SecurityElement.Escape(link) + "</image_link>\n</links>\n";
            Respond(stream, "200 OK", "text/xml", Encoding.UTF8.GetBytes(xml));
        }

        private static void SaveScaled(byte[] picture, string file, int width, int height)
        {
            using (var source = new Bitmap(new MemoryStream(picture)))
            {
                double scale = Math.Min(1.0, Math.Min((double)width / source.Width, (double)height / source.Height));
                using (var scaled = new Bitmap(source, Math.Max(1, (int)Math.Round(source.Width * scale)), Math.Max(1, (int)Math.Round(source.Height * scale))))
                {
                    scaled.Save(file, ImageFormat.Jpeg);
                }
            }
        }

        private static string Attribute(string partHead, string name)
        {
            string key = name + "=\"";
            int start = partHead.IndexOf("; " + key);
            if (start < 0) return null;
            start += key.Length + 2;
            return partHead.Substring(start, partHead.IndexOf('"', start) - start);
        }

        /// <summary>The parts between the boundary lines: each part's headers and its content.</summary>
        private static IEnumerable<KeyValuePair<byte[], byte[]>> SplitParts(byte[] body, string boundary)
        {
            byte[] delimiter = Encoding.ASCII.GetBytes("--" + boundary);
            int start = IndexOf(body, delimiter, 0);
            while (start >= 0)
            {
                int partStart = start + delimiter.Length + 2;
                int next = IndexOf(body, delimiter, partStart);
                if (next < 0 || partStart >= body.Length) yield break;
                int headEnd = IndexOf(body, Encoding.ASCII.GetBytes("\r\n\r\n"), partStart);
                int contentStart = headEnd + 4;
                int contentEnd = next - 2;
                var head = new byte[headEnd - partStart];
                Array.Copy(body, partStart, head, 0, head.Length);
                var content = new byte[Math.Max(0, contentEnd - contentStart)];
                Array.Copy(body, contentStart, content, 0, content.Length);
                yield return new KeyValuePair<byte[], byte[]>(head, content);
                start = next;
            }
        }

        private static int IndexOf(byte[] data, byte[] pattern, int from)
        {
            for (int i = from; i <= data.Length - pattern.Length; i++)
            {
                int j = 0;
                while (j < pattern.Length && data[i + j] == pattern[j]) j++;
                if (j == pattern.Length) return i;
            }
            return -1;
        }

        private static string ReadHead(NetworkStream stream)
        {
            var head = new StringBuilder();
            while (!head.ToString().EndsWith("\r\n\r\n"))
            {
                int b = stream.ReadByte();
                if (b < 0) throw new IOException("connection closed");
                head.Append((char)b);
            }
            return head.ToString();
        }

        private static void Respond(NetworkStream stream, string status, string contentType, byte[] body)
        {
            byte[] head = Encoding.ASCII.GetBytes(string.Format("HTTP/1.1 {0}\r\nContent-Type: {1}\r\nContent-Length: {2}\r\nConnection: close\r\n\r\n", status, contentType, body.Length));
            stream.Write(head, 0, head.Length);
            stream.Write(body, 0, body.Length);
        }
    }
}
