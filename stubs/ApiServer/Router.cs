// Stand-in for the outside web services (stubs/ApiServer): the request/reply types and the small
// router. Each service file (Services/*.cs) implements IService and registers its own routes, so a
// new service is one new file; Program finds them all by reflection.
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace ApiServer
{
    public interface IService
    {
        void Register(Router router);
    }

    public delegate Reply Handler(Req req);

    /// <summary>One HTTP request as the handlers see it.</summary>
    public sealed class Req
    {
        public string Method;
        public string Path;
        public NameValueCollection Query = new NameValueCollection(StringComparer.OrdinalIgnoreCase);
        public NameValueCollection Headers = new NameValueCollection(StringComparer.OrdinalIgnoreCase);
        public byte[] BodyBytes = new byte[0];
        public Dictionary<string, string> Route = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        /// <summary>The body as text (UTF-8).</summary>
        public string Body => Encoding.UTF8.GetString(BodyBytes);

        public string Header(string name) => Headers[name];

        /// <summary>The JSON body, or null when it is not JSON.</summary>
        public JToken Json()
        {
            try { return JToken.Parse(Body); } catch { return null; }
        }

        /// <summary>A form-encoded body (a=1&amp;b=2) as name/value pairs.</summary>
        public NameValueCollection Form() => ParseQuery(Body);

        /// <summary>The token of "Authorization: Bearer x" (any case), else null.</summary>
        public string Bearer()
        {
            var a = Header("Authorization");
            if (a == null) return null;
            a = a.Trim();
            return a.StartsWith("bearer ", StringComparison.OrdinalIgnoreCase) ? a.Substring(7).Trim() : null;
        }

        public static NameValueCollection ParseQuery(string s)
        {
            var nv = new NameValueCollection(StringComparer.OrdinalIgnoreCase);
            if (string.IsNullOrEmpty(s)) return nv;
            foreach (var part in s.TrimStart('?').Split('&'))
            {
                if (part.Length == 0) continue;
                var i = part.IndexOf('=');
                var k = i < 0 ? part : part.Substring(0, i);
                var v = i < 0 ? "" : part.Substring(i + 1);
                nv.Add(Unescape(k), Unescape(v));
            }
            return nv;
        }

        static string Unescape(string s) => Uri.UnescapeDataString(s.Replace('+', ' '));
    }

    /// <summary>One HTTP reply.</summary>
    public sealed class Reply
    {
        public int Status = 200;
        public string ContentType = "application/json; charset=utf-8";
        public byte[] Bytes = new byte[0];

        public static Reply Json(object value, int status = 200)
        {
            var text = value is JToken tok ? tok.ToString(Formatting.None) : JsonConvert.SerializeObject(value);
            return new Reply { Status = status, Bytes = Encoding.UTF8.GetBytes(text) };
        }

        public static Reply Text(string text, int status = 200, string contentType = "text/plain; charset=utf-8")
            => new Reply { Status = status, ContentType = contentType, Bytes = Encoding.UTF8.GetBytes(text ?? "") };

        public static Reply Xml(string xml, int status = 200) => Text(xml, status, "text/xml; charset=utf-8");

        public static Reply Pdf(byte[] pdf) => new Reply { ContentType = "application/pdf", Bytes = pdf };

        public static Reply Empty(int status) => new Reply { Status = status, ContentType = null };

        /// <summary>401 with a JSON message, as token-checking services answer.</summary>
        public static Reply Unauthorized(string message = "Unauthorized") =>
            Json(new JObject { ["error"] = "unauthorized", ["message"] = message }, 401);

        public static Reply NotFound(string message) =>
            Json(new JObject { ["error"] = "not_found", ["message"] = message }, 404);

        public static Reply BadRequest(string message) =>
            Json(new JObject { ["error"] = "bad_request", ["message"] = message }, 400);
    }

    public sealed class Router
    {
        sealed class Route
        {
            public string Method;
            public string[] Segments;
            public Handler Handler;
        }

        readonly List<Route> _routes = new List<Route>();

        /// <summary>Adds a route. The pattern is a path whose segments may be {name} (one segment)
        /// or, last, {*name} (the rest of the path). Matching ignores case and a trailing slash.</summary>
        public void Add(string method, string pattern, Handler handler)
        {
            _routes.Add(new Route { Method = method.ToUpperInvariant(), Segments = Split(pattern), Handler = handler });
        }

        public void Get(string pattern, Handler h) => Add("GET", pattern, h);
        public void Post(string pattern, Handler h) => Add("POST", pattern, h);
        public void Put(string pattern, Handler h) => Add("PUT", pattern, h);

        public IEnumerable<string> Describe() => _routes.Select(r => r.Method + " /" + string.Join("/", r.Segments));

        static string[] Split(string path) => path.Split(new[] { '/' }, StringSplitOptions.RemoveEmptyEntries);

        public Reply Dispatch(Req req)
        {
            var parts = Split(req.Path);
            bool pathKnown = false;
            foreach (var r in _routes)
            {
                var values = Match(r.Segments, parts);
                if (values == null) continue;
                pathKnown = true;
                if (r.Method != req.Method) continue;
                foreach (var kv in values) req.Route[kv.Key] = kv.Value;
                return r.Handler(req);
            }
            return pathKnown
                ? Reply.Json(new JObject { ["error"] = "method_not_allowed" }, 405)
                : Reply.NotFound("No route for " + req.Path);
        }

        static Dictionary<string, string> Match(string[] pattern, string[] parts)
        {
            var values = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            for (int i = 0; i < pattern.Length; i++)
            {
                var p = pattern[i];
                if (p.StartsWith("{*"))
                {
                    values[p.Substring(2, p.Length - 3)] = string.Join("/", parts.Skip(i));
                    return values;
                }
                if (i >= parts.Length) return null;
                if (p.StartsWith("{")) values[p.Substring(1, p.Length - 2)] = Uri.UnescapeDataString(parts[i]);
                else if (!string.Equals(p, parts[i], StringComparison.OrdinalIgnoreCase)) return null;
            }
            return pattern.Length == parts.Length ? values : null;
        }

        /// <summary>Reads an HttpListener request into a Req, dispatches it and writes the reply.</summary>
        public void Serve(HttpListenerContext ctx, TextWriter log)
        {
            var req = new Req
            {
                Method = ctx.Request.HttpMethod.ToUpperInvariant(),
                Path = ctx.Request.Url.AbsolutePath,
            };
            req.Query = Req.ParseQuery(ctx.Request.Url.Query);
            foreach (string k in ctx.Request.Headers.AllKeys) req.Headers[k] = ctx.Request.Headers[k];
            using (var ms = new MemoryStream())
            {
                ctx.Request.InputStream.CopyTo(ms);
                req.BodyBytes = ms.ToArray();
            }

            Reply reply;
            try { reply = Dispatch(req); }
            catch (Exception ex) { reply = Reply.Json(new JObject { ["error"] = "server_error", ["message"] = ex.Message }, 500); }

            var resp = ctx.Response;
            resp.StatusCode = reply.Status;
            resp.StatusDescription = Describe(reply.Status);
            if (reply.ContentType != null) resp.ContentType = reply.ContentType;
            resp.ContentLength64 = reply.Bytes.Length;
            if (reply.Bytes.Length > 0) resp.OutputStream.Write(reply.Bytes, 0, reply.Bytes.Length);
            resp.OutputStream.Close();
            log.WriteLine($"{DateTime.Now:HH:mm:ss} {req.Method} {ctx.Request.Url.PathAndQuery} -> {reply.Status}");
        }

        /// <summary>Reason phrases; clients compare them ("Created", "Accepted").</summary>
        static string Describe(int status)
        {
            switch (status)
            {
                case 200: return "OK";
                case 201: return "Created";
                case 202: return "Accepted";
                case 204: return "No Content";
                case 400: return "Bad Request";
                case 401: return "Unauthorized";
                case 403: return "Forbidden";
                case 404: return "Not Found";
                case 405: return "Method Not Allowed";
                case 409: return "Conflict";
                case 422: return "Unprocessable Entity";
                case 500: return "Internal Server Error";
                default: return ((HttpStatusCode)status).ToString();
            }
        }
    }
}
