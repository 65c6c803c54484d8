# Stand-in for the job portal: serves nabidky.html as windows-1250 over keep-alive HTTP/1.1 on 127.0.0.1,
# port from argv (8080); ?charset=NAME declares another charset name for the same bytes.
import http.server, pathlib, sys, urllib.parse

PAGE = (pathlib.Path(__file__).parent / "nabidky.html").read_text("utf-8").encode("windows-1250")

class Handler(http.server.BaseHTTPRequestHandler):
    protocol_version = "HTTP/1.1"

    def do_GET(self):
        query = urllib.parse.parse_qs(urllib.parse.urlsplit(self.path).query)
        self.send_response(200)
        self.send_header("Content-Type", "text/html; charset=" + query.get("charset", ["windows-1250"])[0])
        self.send_header("Content-Length", str(len(PAGE)))
        self.end_headers()
        self.wfile.write(PAGE)

http.server.HTTPServer(("127.0.0.1", int((sys.argv + ["8080"])[1])), Handler).serve_forever()
