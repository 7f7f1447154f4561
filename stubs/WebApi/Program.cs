// Stand-in for the vendor's web API, which cannot be had here. Started
// `mono WebApi.exe <port> <folder>`, it listens on http://127.0.0.1:<port>/, writes each request it
// gets as one JSON line (Method, Path, Query, Authorization, Body) to <folder>/requests.log and
// answers by the last segment of the path: the licence check always refuses, the trial-account
// check never finds an account, posted settings are merged into <folder>/settings.json, and any
// other path is answered 200 with an empty body.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;
using System.Web.Script.Serialization;

static class Program
{
    static readonly JavaScriptSerializer Json = new JavaScriptSerializer();
    static string folder;

    static void Main(string[] args)
    {
        folder = Path.GetFullPath(args[1]);
        Directory.CreateDirectory(folder);
        var listener = new HttpListener();
        listener.Prefixes.Add("http://127.0.0.1:" + args[0] + "/");
        listener.Start();
        // The record appears once the stand-in listens, so a script can wait for it.
        File.AppendAllText(Path.Combine(folder, "requests.log"), "");
        Console.WriteLine("WebApi listening on " + "http://127.0.0.1:" + args[0] + "/, recording in " + folder);
        while (true)
        {
            var context = listener.GetContext();
            string reply;
            try
            {
                reply = Answer(context.Request);
            }
            catch (Exception ex)
            {
                context.Response.StatusCode = 500;
                reply = ex.Message;
            }
            byte[] bytes = Encoding.UTF8.GetBytes(reply);
            context.Response.ContentType = "application/json; charset=utf-8";
            context.Response.ContentLength64 = bytes.Length;
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.Close();
        }
    }

    static string Answer(HttpListenerRequest request)
    {
        string body;
        using (var reader = new StreamReader(request.InputStream, Encoding.UTF8))
            body = reader.ReadToEnd();
        var entry = new Dictionary<string, object>
        {
            { "Method", request.HttpMethod },
            { "Path", request.Url.AbsolutePath },
            { "Query", request.Url.Query.TrimStart('?') },
            { "Authorization", request.Headers["Authorization"] },
            { "Body", body },
        };
        File.AppendAllText(Path.Combine(folder, "requests.log"), Json.Serialize(entry) + "\n");

        string path = request.Url.AbsolutePath.TrimEnd('/');
        switch (path.Substring(path.LastIndexOf('/') + 1).ToLowerInvariant())
        {
            case "authorizeuser":
                // Code 3: the account has no plugin licence. No ApiToken is sent.
                return Json.Serialize(new Dictionary<string, object>
                {
                    { "ResponseStatus", new Dictionary<string, object> { { "Code", "3" }, { "Message", "This account does not have a plugin licence." } } },
                    { "UserID", null },
                });
            case "integrationclient":
                return Json.Serialize(new Dictionary<string, object>
                {
                    { "Exist", false },
                    { "ErrorMessage", "No trial account was found for this token." },
                });
            case "savesettings":
                string file = Path.Combine(folder, "settings.json");
                var settings = File.Exists(file)
                    ? Json.Deserialize<Dictionary<string, object>>(File.ReadAllText(file))
                    : new Dictionary<string, object>();
                foreach (var pair in Json.Deserialize<Dictionary<string, object>>(body))
                    settings[pair.Key] = pair.Value;
                File.WriteAllText(file, Json.Serialize(settings));
                return Json.Serialize(new Dictionary<string, object> { { "Success", true }, { "Message", "" } });
            default:
                return "";
        }
    }
}
