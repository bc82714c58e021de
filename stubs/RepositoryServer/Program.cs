// Stands in for the repository web server (SWS): answers the "?func=" requests of 003 cSwsServer and cSwsRepository
// on http://127.0.0.1:<port>/, keeping each repository of the settings as a folder <folder>/<repository name>.
// Usage: RepositoryServer.exe [--folder DIR] [--port N] [--settings FILE]   (defaults: the settings file
// RepositoryServer.json beside the program, and its "folder" and "port").
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;
using System.Web;

namespace RepositoryServer
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            string settingsFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RepositoryServer.json");
            string folder = null;
            int port = 0;
            for (int i = 0; i + 1 < args.Length; i += 2)
            {
                switch (args[i])
                {
                    case "--folder": folder = args[i + 1]; break;
                    case "--port": port = int.Parse(args[i + 1]); break;
                    case "--settings": settingsFile = args[i + 1]; break;
                    default: Console.Error.WriteLine("Usage: RepositoryServer.exe [--folder DIR] [--port N] [--settings FILE]"); return 2;
                }
            }
            Settings settings = Settings.Load(settingsFile);
            folder = folder ?? settings.Folder;
            if (folder.StartsWith("~/")) folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), folder.Substring(2));
            if (port == 0) port = settings.Port;

            var server = new Server(settings, Path.GetFullPath(folder));
            var listener = new HttpListener();
            string prefix = "http://127.0.0.1:" + port + "/";
            listener.Prefixes.Add(prefix);
            listener.Start();
            Console.WriteLine("Listening on " + prefix + " over " + server.Root);
            while (true)
            {
                HttpListenerContext context = listener.GetContext();
                try { server.Answer(context); }
                catch (Exception ex) { Console.Error.WriteLine(ex); }
                finally { try { context.Response.Close(); } catch (Exception) { } }
            }
        }
    }

    public class Server
    {
        private readonly Settings settings;
        public readonly string Root;
        private readonly Dictionary<string, string> tokens = new Dictionary<string, string>();   // authToken -> user
        private readonly Dictionary<string, DataSource> dsKeys = new Dictionary<string, DataSource>();

        // The functions whose caller reads the whole reply URL-decoded.
        private static readonly HashSet<string> UrlEncodedReplies = new HashSet<string> { "GETAUTHTYPES", "GETABOUTINFO", "LISTDATASOURCES", "LISTREPOS" };
        // The functions whose caller looks for "success":"false" / "success":"true" as quoted strings.
        private static readonly HashSet<string> QuotedSuccess = new HashSet<string> { "CREATEFOLDER", "RENAMEFOLDER", "COPYREPOFOLDER", "DELETEFOLDER", "DELETEREPOFILE", "DELETEVPTFILE", "GETOBJDEFVPTWITHPERM" };

        public Server(Settings settings, string root)
        {
            this.settings = settings;
            Root = root;
            foreach (Repository repo in settings.Repositories) Directory.CreateDirectory(Path.Combine(root, repo.Name));
        }

        // A failure the client reads as its SwsErrorStruct (success, errorCode, joblog), sent with an HTTP status.
        private class SwsError : Exception
        {
            public readonly int Code; public readonly HttpStatusCode Status;
            public SwsError(int code, string joblog, HttpStatusCode status = HttpStatusCode.OK) : base(joblog) { Code = code; Status = status; }
        }

        public void Answer(HttpListenerContext context)
        {
            string raw = context.Request.RawUrl;
            var q = HttpUtility.ParseQueryString(raw.Contains("?") ? raw.Substring(raw.IndexOf('?') + 1) : "", Encoding.UTF8);
            if (context.Request.HttpMethod == "POST")
                using (var reader = new StreamReader(context.Request.InputStream, Encoding.UTF8))
                    q.Add(HttpUtility.ParseQueryString(reader.ReadToEnd(), Encoding.UTF8));
            string func = (q["func"] ?? "").ToUpperInvariant();
            object reply;
            HttpStatusCode status = HttpStatusCode.OK;
            try
            {
                if (func != "GETAUTHTYPES" && func != "REMOTELOGIN" && !tokens.ContainsKey(q["authToken"] ?? ""))
                    throw new SwsError(-1, "No authenticated user found for this request.", func == "GETREPOCHILDREN" ? HttpStatusCode.Unauthorized : HttpStatusCode.OK);
                if (func == "GETFILECONTENT") { SendFile(context, q); return; }
                reply = Call(func, q);
            }
            catch (Exception ex)
            {
                var e = ex as SwsError ?? new SwsError(8, ex.Message, func == "GETREPOCHILDREN" || func == "GETFILECONTENT" ? HttpStatusCode.InternalServerError : HttpStatusCode.OK);
                status = e.Status;
                reply = new Dictionary<string, object> { { "success", QuotedSuccess.Contains(func) ? (object)"false" : false }, { "errorCode", e.Code }, { "joblog", e.Message } };
            }
            string text = Newtonsoft.Json.JsonConvert.SerializeObject(reply);
            if (UrlEncodedReplies.Contains(func)) text = HttpUtility.UrlEncode(text);
            Console.WriteLine(func + " -> " + (int)status);
            byte[] body = Encoding.UTF8.GetBytes(text);
            context.Response.StatusCode = (int)status;
            context.Response.ContentType = "application/json; charset=utf-8";
            context.Response.OutputStream.Write(body, 0, body.Length);
        }

        private object Call(string func, System.Collections.Specialized.NameValueCollection q)
        {
            switch (func)
            {
                case "GETAUTHTYPES":
                    return settings.AuthTypes.ConvertAll(a => new { name = a.Name, description = a.Description });
                case "REMOTELOGIN":
                    {
                        string user = q["username"] ?? "";
                        if (!settings.AuthTypes.Exists(a => Settings.Same(a.Name, q["authType"])))
                            throw new SwsError(2, "Sign-on type " + q["authType"] + " is not offered by this server.");
                        if (!settings.Users.Exists(u => Settings.Same(u.Name, user) && u.Password == q["password"]))
                            throw new SwsError(1, "Sign-on refused: user " + user + " or its password is not valid.");
                        string token = Guid.NewGuid().ToString("N");
                        tokens[token] = user.ToUpperInvariant();
                        return new { success = true, authToken = token, userDetails = new { username = tokens[token], role = "user" }, errorCode = 0 };
                    }
                case "REMOTELOGOUT":
                    tokens.Remove(q["authToken"]);
                    return new { success = true };
                case "GETABOUTINFO":
                    return new
                    {
                        product = settings.Product,
                        version = settings.Version,
                        buildDate = File.GetLastWriteTime(typeof(Server).Assembly.Location).ToString("yyyy-MM-dd"),
                        serverUTCOffset = DateTimeOffset.Now.ToString("zzz")
                    };
                case "LISTREPOS":
                    return settings.Repositories.FindAll(r => q["type"] == null || Settings.Same(r.Type, q["type"])).ConvertAll(r => new
                    {
                        id = r.Id, name = r.Name, path = r.Path, type = r.Type, host = r.Host, defCredId = r.DefCredId,
                        defCredAlias = settings.Credential(r.DefCredId)?.Alias ?? ""
                    });
                case "LISTDATASOURCES":
                    return settings.DataSources.ConvertAll(d => new
                    {
                        id = d.Id, alias = d.Alias, type = new { id = d.TypeId, name = d.TypeName }, driver = d.Driver, url = d.Url,
                        noCredential = d.NoCredential ? "MISSING" : "", defCredId = d.DefCredId
                    });
                case "GETDATASOURCE":
                    {
                        DataSource d = settings.DataSource(q["alias"]) ?? throw new SwsError(3, "Data source " + q["alias"] + " not found.");
                        return new { id = d.Id, alias = d.Alias, driver = d.Driver, url = d.Url };
                    }
                case "GETCREDENTIAL":
                    {
                        Credential c = settings.Credential(ToInt(q["id"])) ?? throw new SwsError(3, "Credential " + q["id"] + " not found.");
                        return new { success = true, id = c.Id, alias = c.Alias, username = c.Username, isDefault = false, password = Encrypt(c.Password) };
                    }
                case "REPOASSOCCREDENTIALS":
                    {
                        Repository r = settings.Repositories.Find(x => x.Id == ToInt(q["repoId"]));
                        return CredentialList(r?.Credentials, r?.DefCredId ?? 0);
                    }
                case "DSASSOCCREDENTIALS":
                    {
                        DataSource d = settings.DataSources.Find(x => x.Id == ToInt(q["dsId"]));
                        return CredentialList(d?.Credentials, d?.DefCredId ?? 0);
                    }
                case "ACCESSTOREPO":
                    {
                        Repository r = settings.Repository(q["repoName"]) ?? throw new SwsError(3, "Repository " + q["repoName"] + " not found.");
                        // The client URL-encodes the encrypted password once more before the form encoding.
                        if (!settings.SignOnValid(q["username"], Decrypt(HttpUtility.UrlDecode(q["password"] ?? ""))))
                            throw new SwsError(1, "Access to repository " + r.Name + " refused for user " + q["username"] + ".");
                        return new { success = true };
                    }
                case "ACCESSTODS":
                    {
                        DataSource d = settings.DataSource(q["dsAlias"]) ?? throw new SwsError(3, "Data source " + q["dsAlias"] + " not found.");
                        Credential c = settings.Credential(ToInt(q["credId"]));
                        if (c == null && !settings.SignOnValid(q["username"], Decrypt(q["password"] ?? "")))
                            throw new SwsError(1, "Access to data source " + d.Alias + " refused for user " + q["username"] + ".");
                        string key = Guid.NewGuid().ToString("N");
                        dsKeys[key] = d;
                        return new { id = d.Id, dsKey = key };
                    }
                case "LISTENVIRONMENTS":
                    {
                        if (!dsKeys.TryGetValue(q["dsKey"] ?? "", out DataSource d)) throw new SwsError(3, "No data source is open under this key.");
                        return d.Environments.ConvertAll(e => new { name = e.Name, description = e.Description, roles = e.Roles.ConvertAll(x => new { name = x.Name, description = x.Description }) });
                    }
                case "GETREPOCHILDREN":
                    return Children(q);
                case "GETOBJDEFVPTWITHPERM":
                case "GETOBJDEFVPT":
                    return ObjectDefinition(q);
                case "CREATEFOLDER":
                    {
                        string dir = Resolve(q["repoName"], q["filePath"]);
                        if (Directory.Exists(dir) || File.Exists(dir)) throw new SwsError(4, "Folder " + q["filePath"] + " already exists.");
                        Directory.CreateDirectory(dir);
                        return new { success = "true" };
                    }
                case "RENAMEFOLDER":
                    {
                        string dir = ExistingFolder(q["repoName"], q["filePath"]);
                        string name = q["newName"] ?? "";
                        if (name.Trim().Length == 0 || name.IndexOfAny(new[] { '/', '\\' }) >= 0 || name == "." || name == "..") throw new SwsError(5, "Folder name " + name + " is not valid.");
                        string target = Path.Combine(Path.GetDirectoryName(dir), name);
                        if (Directory.Exists(target) || File.Exists(target)) throw new SwsError(4, "Folder " + name + " already exists.");
                        Directory.Move(dir, target);
                        return new { success = "true" };
                    }
                case "COPYREPOFOLDER":
                    {
                        string source = ExistingFolder(q["sourceRepoName"], q["sourceFolderPath"]);
                        string targetParent = Resolve(q["targetRepoName"], q["targetFolderPath"]);
                        if (!Directory.Exists(targetParent))
                        {
                            if (!Settings.Same(q["createPath"], "True")) throw new SwsError(2, "Folder " + q["targetFolderPath"] + " not found.");
                            Directory.CreateDirectory(targetParent);
                        }
                        string target = Path.Combine(targetParent, Path.GetFileName(source));
                        if ((target + "/").StartsWith(source + "/")) throw new SwsError(5, "A folder cannot be copied into itself.");
                        Copy(source, target, Settings.Same(q["overwrite"], "True"));
                        return new { success = "true" };
                    }
                case "DELETEFOLDER":
                    Directory.Delete(ExistingFolder(q["repoName"], q["filePath"]), true);
                    return new { success = "true" };
                case "DELETEREPOFILE":
                case "DELETEVPTFILE":
                    {
                        string file = Resolve(q["repoName"], q["filePath"]);
                        if (!File.Exists(file)) throw new SwsError(2, "File " + q["filePath"] + " not found.");
                        File.Delete(file);
                        return new { success = "true" };
                    }
                default:
                    throw new SwsError(9, "Function " + func + " is not supported.");
            }
        }

        private List<object> CredentialList(List<int> ids, int defaultId)
        {
            var list = new List<object>();
            foreach (int id in ids ?? new List<int>())
            {
                Credential c = settings.Credential(id);
                if (c != null) list.Add(new { id = c.Id, alias = c.Alias, username = c.Username, isDefault = c.Id == defaultId });
            }
            return list;
        }

        // The folders and files of a repository folder (folderPath relative to the repository; none: its root). Names
        // are URL-encoded; a folder's id is its path as the client sees it (repository path first); times in ms since 1970.
        private List<object> Children(System.Collections.Specialized.NameValueCollection q)
        {
            Repository repo = RepositoryOf(q["repoName"], HttpStatusCode.NotFound);
            string dir = Resolve(repo.Name, q["folderPath"]);
            if (!Directory.Exists(dir)) throw new SwsError(2, "Folder " + q["folderPath"] + " not found.", HttpStatusCode.NotFound);
            var include = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            foreach (string ext in (q["include"] ?? "").Split(',')) if (ext.Trim().Length > 0) include.Add(ext.Trim().TrimStart('.'));
            string relative = dir.Substring(Path.Combine(Root, repo.Name).Length);
            var list = new List<object>();
            var entries = new List<FileSystemInfo>(new DirectoryInfo(dir).GetDirectories());
            entries.Sort((a, b) => string.Compare(a.Name, b.Name, StringComparison.OrdinalIgnoreCase));
            var files = new List<FileInfo>(new DirectoryInfo(dir).GetFiles());
            files.Sort((a, b) => string.Compare(a.Name, b.Name, StringComparison.OrdinalIgnoreCase));
            entries.AddRange(files.FindAll(f => include.Count == 0 || include.Contains(f.Extension.TrimStart('.'))));
            foreach (FileSystemInfo e in entries)
            {
                bool leaf = e is FileInfo;
                list.Add(new
                {
                    text = HttpUtility.UrlEncode(e.Name), id = repo.Path + relative + "/" + e.Name, cls = leaf ? "file" : "folder", leaf,
                    created = Millis(e.CreationTimeUtc), lastModified = Millis(e.LastWriteTimeUtc), lastAccessed = Millis(e.LastAccessTimeUtc)
                });
            }
            return list;
        }

        // An object's definition from its repository file, which is a ViewPoint run file (INI): [Data] View=server/lib/obj
        // (server *LOCALSYS: the repository's own host, else a data source alias), optional [Data] Text=, [Function] Option=.
        private object ObjectDefinition(System.Collections.Specialized.NameValueCollection q)
        {
            string file = Resolve(RepositoryOf(q["repoName"], HttpStatusCode.OK).Name, q["galrinor"]);
            if (!File.Exists(file)) throw new SwsError(2, "File " + q["galrinor"] + " not found.");
            var ini = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            string section = "";
            foreach (string raw in File.ReadAllLines(file))
            {
                string line = raw.Trim();
                if (line.StartsWith("[") && line.EndsWith("]")) section = line.Substring(1, line.Length - 2);
                else if (line.Contains("=") && !line.StartsWith(";")) ini[section + "." + line.Substring(0, line.IndexOf('=')).Trim()] = line.Substring(line.IndexOf('=') + 1).Trim();
            }
            ini.TryGetValue("Data.View", out string view);
            string[] parts = (view ?? "").Split('/');
            var permission = new { use = true, alter = true, delete = true, execute = true, exclude = false };
            if (parts.Length != 3 || parts[1].Length == 0 || parts[2].Length == 0)
                return new { success = true, text = HttpUtility.HtmlEncode("Unable to retrieve attributes of SEQUEL object " + Path.GetFileName(file) + "."), permission };
            DataSource ds = settings.DataSource(parts[0]);
            bool local = parts[0].Length == 0 || parts[0] == "*LOCALSYS";
            ini.TryGetValue("Data.Text", out string text);
            ini.TryGetValue("Function.Option", out string type);
            return new
            {
                success = true, server = local ? "*LOCALSYS" : parts[0], lib = parts[1].ToUpperInvariant(), obj = parts[2].ToUpperInvariant(),
                type = type ?? "VIEW", viewType = "", text = HttpUtility.HtmlEncode(text ?? ""), createDate = File.GetLastWriteTime(file),
                datasourceinfo = new { prompt = !local, dsId = ds?.Id ?? 0, dsAlias = local ? "*LOCALSYS" : parts[0], isJde = ds?.Jde ?? false },
                permission
            };
        }

        private void SendFile(HttpListenerContext context, System.Collections.Specialized.NameValueCollection q)
        {
            string file = Resolve(RepositoryOf(q["repoName"], HttpStatusCode.NotFound).Name, q["filePath"]);
            if (!File.Exists(file)) throw new SwsError(2, "File " + q["filePath"] + " not found.", HttpStatusCode.NotFound);
            byte[] body = File.ReadAllBytes(file);
            Console.WriteLine("GETFILECONTENT -> 200");
            context.Response.ContentType = "application/octet-stream";
            context.Response.OutputStream.Write(body, 0, body.Length);
        }

        private Repository RepositoryOf(string name, HttpStatusCode status)
        {
            return settings.Repository(name) ?? throw new SwsError(3, "Repository " + name + " not found.", status);
        }

        // The file or folder a client path names in a repository: "/"-separated, relative to the repository root, each
        // part matched to an existing entry without regard to case (the client lowercases some paths).
        private string Resolve(string repoName, string clientPath)
        {
            string dir = Path.Combine(Root, RepositoryOf(repoName, HttpStatusCode.OK).Name);
            foreach (string part in (clientPath ?? "").Split(new[] { '/' }, StringSplitOptions.RemoveEmptyEntries))
            {
                if (part == "." || part == ".." || part.Contains("\\")) throw new SwsError(5, "Path " + clientPath + " is not valid.");
                string match = null;
                if (Directory.Exists(dir))
                    foreach (string entry in Directory.GetFileSystemEntries(dir))
                    {
                        string name = Path.GetFileName(entry);
                        if (name == part) { match = name; break; }
                        if (match == null && Settings.Same(name, part)) match = name;
                    }
                dir = Path.Combine(dir, match ?? part);
            }
            return dir;
        }

        // An existing folder below a repository's root (the root itself is not renamed, copied or deleted).
        private string ExistingFolder(string repoName, string clientPath)
        {
            string dir = Resolve(repoName, clientPath);
            if (dir == Path.Combine(Root, settings.Repository(repoName).Name)) throw new SwsError(5, "The repository's root folder cannot be changed.");
            if (!Directory.Exists(dir)) throw new SwsError(2, "Folder " + clientPath + " not found.");
            return dir;
        }

        private static void Copy(string source, string target, bool overwrite)
        {
            Directory.CreateDirectory(target);
            foreach (string file in Directory.GetFiles(source))
            {
                string to = Path.Combine(target, Path.GetFileName(file));
                if (overwrite || !File.Exists(to)) File.Copy(file, to, overwrite);
            }
            foreach (string dir in Directory.GetDirectories(source)) Copy(dir, Path.Combine(target, Path.GetFileName(dir)), overwrite);
        }

        private static long Millis(DateTime utc) { return (long)(utc - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalMilliseconds; }
        private static int ToInt(string s) { int.TryParse(s, out int n); return n; }

        // Passwords travel AES-128-CBC encrypted with the client's fixed key and IV (cSwsServer EncryptString and
        // DecryptString), Base64. The client decrypts without padding and trims, so replies are padded with spaces.
        private static System.Security.Cryptography.ICryptoTransform Cipher(bool encrypt)
        {
            var aes = new System.Security.Cryptography.RijndaelManaged { Mode = System.Security.Cryptography.CipherMode.CBC };
            byte[] key = Encoding.ASCII.GetBytes("0123456789abcdef"), iv = Encoding.ASCII.GetBytes("fedcba9876543210");
            if (!encrypt) return aes.CreateDecryptor(key, iv);
            aes.Padding = System.Security.Cryptography.PaddingMode.None;
            return aes.CreateEncryptor(key, iv);
        }

        private static string Encrypt(string text)
        {
            byte[] plain = Encoding.UTF8.GetBytes(text ?? "");
            Array.Resize(ref plain, (plain.Length + 15) / 16 * 16 + (plain.Length == 0 ? 16 : 0));
            for (int i = Encoding.UTF8.GetByteCount(text ?? ""); i < plain.Length; i++) plain[i] = (byte)' ';
            return Convert.ToBase64String(Cipher(true).TransformFinalBlock(plain, 0, plain.Length));
        }

        private static string Decrypt(string base64)
        {
            try
            {
                byte[] data = Convert.FromBase64String(base64);
                return Encoding.UTF8.GetString(Cipher(false).TransformFinalBlock(data, 0, data.Length));
            }
            catch (Exception) { return null; }
        }
    }
}
