// Stands in for Amazon S3 (the bucket the article images of Peldarex.Aws go to): a small HTTP
// object store on 127.0.0.1:<port> that keeps each object as a file <folder>/<bucket>/<key>.
// It answers the path-style requests AWSSDK.S3 sends for PutObject, GetObject, DeleteObject and
// HEAD (and GETs of pre-signed URLs). Signatures are accepted without checking.
// Usage: S3 [--port 9000] [folder]   (folder defaults to ./s3data)
using System;
using System.Globalization;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Security.Cryptography;
using System.Text;
using System.Threading.Tasks;

namespace S3
{
    public static class Program
    {
        static string root;

        public static int Main(string[] args)
        {
            int port = 9000;
            root = Path.GetFullPath("s3data");
            for (int i = 0; i < args.Length; i++)
            {
                if ((args[i] == "--port" || args[i] == "-p") && i + 1 < args.Length) port = int.Parse(args[++i]);
                else root = Path.GetFullPath(args[i]);
            }
            Directory.CreateDirectory(root);
            var listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            Console.WriteLine("S3 stand-in on http://127.0.0.1:" + port + "/ folder " + root);
            while (true)
            {
                var client = listener.AcceptTcpClient();
                Task.Run(() => Serve(client));
            }
        }

        static void Serve(TcpClient client)
        {
            using (client)
            using (var net = client.GetStream())
            {
                try
                {
                    while (HandleOne(net)) { }
                }
                catch (IOException) { }
                catch (Exception ex) { Console.Error.WriteLine(ex); }
            }
        }

        // Reads a line ending in CRLF (or LF); null at end of stream.
        static string ReadLine(Stream s)
        {
            var sb = new StringBuilder();
            int b;
            while ((b = s.ReadByte()) != -1)
            {
                if (b == '\n') return sb.ToString().TrimEnd('\r');
                sb.Append((char)b);
            }
            return sb.Length == 0 ? null : sb.ToString();
        }

        static byte[] ReadExact(Stream s, long n)
        {
            var buf = new byte[n];
            int off = 0;
            while (off < n)
            {
                int r = s.Read(buf, off, (int)(n - off));
                if (r <= 0) throw new IOException("connection closed");
                off += r;
            }
            return buf;
        }

        // Decodes an HTTP chunked body, or an aws-chunked one ("<hex>;chunk-signature=..").
        static byte[] ReadChunks(Stream s)
        {
            var ms = new MemoryStream();
            while (true)
            {
                string line = ReadLine(s);
                if (line == null) break;
                if (line.Length == 0) continue;
                int semi = line.IndexOf(';');
                long size = long.Parse(semi >= 0 ? line.Substring(0, semi) : line, NumberStyles.HexNumber);
                if (size == 0)
                {
                    // trailers, up to the empty line
                    string t;
                    while (!string.IsNullOrEmpty(t = ReadLine(s))) { }
                    break;
                }
                var data = ReadExact(s, size);
                ms.Write(data, 0, data.Length);
                ReadLine(s);
            }
            return ms.ToArray();
        }

        static byte[] DecodeAwsChunked(byte[] body)
        {
            using (var ms = new MemoryStream(body)) return ReadChunks(ms);
        }

        static bool HandleOne(NetworkStream net)
        {
            string requestLine = ReadLine(net);
            if (requestLine == null) return false;
            if (requestLine.Length == 0) return true;
            var parts = requestLine.Split(' ');
            string method = parts[0].ToUpperInvariant();
            string target = parts.Length > 1 ? parts[1] : "/";
            var headers = new System.Collections.Generic.Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            string h;
            while (!string.IsNullOrEmpty(h = ReadLine(net)))
            {
                int c = h.IndexOf(':');
                if (c > 0) headers[h.Substring(0, c).Trim()] = h.Substring(c + 1).Trim();
            }
            string v;
            if (headers.TryGetValue("Expect", out v) && v.Equals("100-continue", StringComparison.OrdinalIgnoreCase))
            {
                var cont = Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue\r\n\r\n");
                net.Write(cont, 0, cont.Length);
            }
            byte[] body = new byte[0];
            if (headers.TryGetValue("Transfer-Encoding", out v) && v.IndexOf("chunked", StringComparison.OrdinalIgnoreCase) >= 0)
                body = ReadChunks(net);
            else if (headers.TryGetValue("Content-Length", out v))
                body = ReadExact(net, long.Parse(v));
            if ((headers.TryGetValue("x-amz-content-sha256", out v) && v.StartsWith("STREAMING-", StringComparison.OrdinalIgnoreCase))
                || (headers.TryGetValue("Content-Encoding", out v) && v.IndexOf("aws-chunked", StringComparison.OrdinalIgnoreCase) >= 0))
                body = DecodeAwsChunked(body);
            bool keepAlive = !(headers.TryGetValue("Connection", out v) && v.Equals("close", StringComparison.OrdinalIgnoreCase));

            string path = target, query = "";
            int q = target.IndexOf('?');
            if (q >= 0) { path = target.Substring(0, q); query = target.Substring(q + 1); }
            if (path.StartsWith("http://", StringComparison.OrdinalIgnoreCase))
            {
                int slash = path.IndexOf('/', 7);
                path = slash >= 0 ? path.Substring(slash) : "/";
            }
            path = Uri.UnescapeDataString(path);
            var segs = path.TrimStart('/').Split(new[] { '/' }, 2);
            string bucket = segs[0];
            string key = segs.Length > 1 ? segs[1] : "";

            int status = 200;
            byte[] outBody = new byte[0];
            var outHeaders = new System.Collections.Generic.List<string>();
            string contentType = null;
            string file = null;
            if (bucket.Length > 0 && key.Length > 0)
            {
                file = Path.GetFullPath(Path.Combine(root, bucket, key));
                if (!file.StartsWith(root + Path.DirectorySeparatorChar, StringComparison.Ordinal)) file = null;
            }
            string bucketDir = bucket.Length > 0 ? Path.Combine(root, bucket) : null;

            if (bucket.Length == 0 || (key.Length > 0 && file == null))
            {
                status = 400; outBody = Error("InvalidRequest", "Path-style /bucket/key expected", path); contentType = "application/xml";
            }
            else if (key.Length == 0)
            {
                // bucket-level calls: PUT creates it, HEAD/GET tell it exists, DELETE removes an empty one
                if (method == "PUT") Directory.CreateDirectory(bucketDir);
                else if (method == "DELETE") { if (Directory.Exists(bucketDir)) try { Directory.Delete(bucketDir); } catch (IOException) { } status = 204; }
                else if (method == "GET")
                {
                    contentType = "application/xml";
                    // The listing always holds no objects, with KeyCount 0, whatever the bucket's
                    // folder contains, whereas S3 lists the bucket's keys.
                    outBody = Encoding.UTF8.GetBytes("<?xml version=\"1.0\" encoding=\"UTF-8\"?><ListBucketResult xmlns=\"http://s3.amazonaws.com/doc/2006-03-01/\"><Name>"
                        + SecurityElement(bucket) + "</Name><Prefix></Prefix><KeyCount>0</KeyCount><MaxKeys>1000</MaxKeys><IsTruncated>false</IsTruncated></ListBucketResult>");
                }
            }
            else if (method == "PUT")
            {
                // The bucket's folders are created as needed, so a write to a bucket that was
                // never created succeeds, whereas S3 answers NoSuchBucket with 404.
                Directory.CreateDirectory(Path.GetDirectoryName(file));
                File.WriteAllBytes(file, body);
                string ct;
                if (headers.TryGetValue("Content-Type", out ct)) File.WriteAllText(file + ".s3type", ct);
                outHeaders.Add("ETag: \"" + Md5(body) + "\"");
            }
            else if (method == "GET" || method == "HEAD")
            {
                if (!File.Exists(file))
                {
                    status = 404; contentType = "application/xml";
                    if (method == "GET") outBody = Error("NoSuchKey", "The specified key does not exist.", key);
                }
                else
                {
                    var data = File.ReadAllBytes(file);
                    outHeaders.Add("ETag: \"" + Md5(data) + "\"");
                    outHeaders.Add("Last-Modified: " + File.GetLastWriteTimeUtc(file).ToString("r", CultureInfo.InvariantCulture));
                    // A Range header is never read: GET always returns the whole object with 200,
                    // whereas S3 answers a byte range with 206 and only those bytes.
                    outHeaders.Add("Accept-Ranges: bytes");
                    contentType = File.Exists(file + ".s3type") ? File.ReadAllText(file + ".s3type") : "application/octet-stream";
                    if (method == "GET") outBody = data;
                    else outHeaders.Add("Content-Length: " + data.Length);
                }
            }
            else if (method == "DELETE")
            {
                if (File.Exists(file)) File.Delete(file);
                if (File.Exists(file + ".s3type")) File.Delete(file + ".s3type");
                // folders left empty go too, up to the bucket
                for (var dir = Path.GetDirectoryName(file); dir != null && dir.Length > bucketDir.Length
                     && Directory.Exists(dir) && Directory.GetFileSystemEntries(dir).Length == 0; dir = Path.GetDirectoryName(dir))
                    Directory.Delete(dir);
                status = 204;
            }
            else
            {
                // POST and every other unlisted method end here, and the query string is never
                // examined, so multipart uploads and multi-object deletes get 405, whereas S3
                // supports both.
                status = 405; contentType = "application/xml"; outBody = Error("MethodNotAllowed", "Method not allowed", key);
            }

            Console.WriteLine(method + " " + path + " -> " + status);
            var sb = new StringBuilder();
            sb.Append("HTTP/1.1 ").Append(status).Append(' ').Append(Reason(status)).Append("\r\n");
            sb.Append("Date: ").Append(DateTime.UtcNow.ToString("r", CultureInfo.InvariantCulture)).Append("\r\n");
            sb.Append("Server: S3StandIn\r\n");
            sb.Append("x-amz-request-id: ").Append(Guid.NewGuid().ToString("N").Substring(0, 16).ToUpperInvariant()).Append("\r\n");
            sb.Append("x-amz-id-2: standin\r\n");
            if (contentType != null) sb.Append("Content-Type: ").Append(contentType).Append("\r\n");
            foreach (var oh in outHeaders) sb.Append(oh).Append("\r\n");
            if (method != "HEAD") sb.Append("Content-Length: ").Append(outBody.Length).Append("\r\n");
            if (!keepAlive) sb.Append("Connection: close\r\n");
            sb.Append("\r\n");
            var head = Encoding.ASCII.GetBytes(sb.ToString());
            net.Write(head, 0, head.Length);
            if (method != "HEAD" && outBody.Length > 0) net.Write(outBody, 0, outBody.Length);
            net.Flush();
            return keepAlive;
        }

        static string Md5(byte[] data)
        {
            using (var md5 = MD5.Create()) return Convert.ToHexString(md5.ComputeHash(data)).ToLowerInvariant();
        }

        static string SecurityElement(string s) { return System.Security.SecurityElement.Escape(s); }

        static byte[] Error(string code, string message, string resource)
        {
            return Encoding.UTF8.GetBytes("<?xml version=\"1.0\" encoding=\"UTF-8\"?><Error><Code>" + code + "</Code><Message>" + SecurityElement(message)
                + "</Message><Resource>" + SecurityElement(resource) + "</Resource><RequestId>0</RequestId></Error>");
        }

        static string Reason(int status)
        {
            switch (status)
            {
                case 200: return "OK";
                case 204: return "No Content";
                case 400: return "Bad Request";
                case 404: return "Not Found";
                case 405: return "Method Not Allowed";
                default: return "Status";
            }
        }
    }
}
