// Stands in for the repository web server's (SWS) configuration: its users, sign-on types, repositories, stored
// credentials and data sources, read from a JSON settings file (RepositoryServer.json).
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Newtonsoft.Json;

namespace RepositoryServer
{
    public class Settings
    {
        public int Port = 8095;
        public string Folder = "~/.RepositoryServer";
        public string Product = "SEQUEL Web Server (stand-in)";
        public string Version = "1.0";
        public List<AuthType> AuthTypes = new List<AuthType>();
        public List<User> Users = new List<User>();
        public List<Repository> Repositories = new List<Repository>();
        public List<Credential> Credentials = new List<Credential>();
        public List<DataSource> DataSources = new List<DataSource>();

        public static Settings Load(string file)
        {
            return JsonConvert.DeserializeObject<Settings>(File.ReadAllText(file)) ?? new Settings();
        }

        // A user of the settings or a stored credential with this user name (any case) and this password.
        public bool SignOnValid(string user, string password)
        {
            return Users.Any(u => Same(u.Name, user) && u.Password == password)
                || Credentials.Any(c => Same(c.Username, user) && c.Password == password);
        }

        public Repository Repository(string name) { return Repositories.FirstOrDefault(r => Same(r.Name, name)); }
        public DataSource DataSource(string alias) { return DataSources.FirstOrDefault(d => Same(d.Alias, alias)); }
        public Credential Credential(int id) { return Credentials.FirstOrDefault(c => c.Id == id); }

        public static bool Same(string a, string b) { return string.Equals(a, b, StringComparison.OrdinalIgnoreCase); }
    }

    public class AuthType { public string Name; public string Description; }
    public class User { public string Name; public string Password; }
    public class Credential { public int Id; public string Alias; public string Username; public string Password; }
    public class Role { public string Name; public string Description; }
    public class JdeEnvironment { public string Name; public string Description; public List<Role> Roles = new List<Role>(); }

    public class Repository
    {
        public int Id;
        public string Name;
        public string Type = "IBMi";
        public string Host;
        public int DefCredId;
        public List<int> Credentials = new List<int>();
        // The path the client sees for the repository's root; folder ids begin with it.
        public string Path { get { return "/" + Name; } }
    }

    public class DataSource
    {
        public int Id;
        public string Alias;
        public int TypeId;
        public string TypeName;
        public string Driver;
        public string Url;
        public int DefCredId;
        public bool NoCredential;
        public List<int> Credentials = new List<int>();
        public bool Jde;
        public List<JdeEnvironment> Environments = new List<JdeEnvironment>();
    }
}
