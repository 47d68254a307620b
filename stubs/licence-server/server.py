# Stand-in for the licence web service (http://www.licensing.example/apps/index.php/rest/...), which
# can't be reached here. It always refuses: every request gets 403. Programs reach it as their HTTP
# proxy (http_proxy=http://127.0.0.1:PORT).
import sys
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer


class Refuse(BaseHTTPRequestHandler):
    def refuse(self):
        length = int(self.headers.get("Content-Length") or 0)
        self.rfile.read(length)
        self.send_response(403, "Forbidden")
        self.send_header("Content-Length", "0")
        self.send_header("Connection", "close")
        self.end_headers()

    do_GET = do_POST = do_PUT = do_HEAD = refuse

    def log_message(self, *args):
        pass


ThreadingHTTPServer(("127.0.0.1", int(sys.argv[1]) if len(sys.argv) > 1 else 8089), Refuse).serve_forever()
