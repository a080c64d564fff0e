#!/usr/bin/env python3
# Stand-in for the program's update server (stubs/updateserver), written from the client's code
# (MainForm.CheckForUpdates(silent) and MainForm.OnVersionCheckCompleted): over HTTPS it answers GET /version?r=<nonce>
# with two lines, the echo of the nonce (8 characters, then the first 10 hex digits, upper case, of the MD5 of the
# UTF-8 of nonce & ".hash") and VERSION=<the version given at start>. --wrong-echo answers a false echo instead.
# Usage: server.py VERSION --cert CERT --key KEY [--port 443] [--wrong-echo]   (run.sh beside it sets up and starts it)
import argparse
import hashlib
import http.server
import ssl
import urllib.parse

parser = argparse.ArgumentParser()
parser.add_argument("version")
parser.add_argument("--cert", required=True)
parser.add_argument("--key", required=True)
parser.add_argument("--port", type=int, default=443)
parser.add_argument("--wrong-echo", action="store_true")
args = parser.parse_args()


def answer(nonce):
    salted = nonce if args.wrong_echo else nonce + ".hash"
    echo = hashlib.md5(salted.encode("utf-8")).hexdigest()[:10].upper()
    return "MD5HASH=" + echo + "\n" + "VERSION=" + args.version


class Handler(http.server.BaseHTTPRequestHandler):
    def do_GET(self):
        url = urllib.parse.urlsplit(self.path)
        nonce = urllib.parse.parse_qs(url.query).get("r", [""])[0]
        if url.path != "/version" or not nonce:
            self.send_error(404)
            return
        body = answer(nonce).encode("utf-8")
        self.send_response(200)
        self.send_header("Content-Type", "text/plain; charset=utf-8")
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)


server = http.server.ThreadingHTTPServer(("localhost", args.port), Handler)
context = ssl.SSLContext(ssl.PROTOCOL_TLS_SERVER)
context.load_cert_chain(args.cert, args.key)
server.socket = context.wrap_socket(server.socket, server_side=True)
print("update server stand-in: https://localhost:%d/version, VERSION=%s%s" % (args.port, args.version, ", wrong echo" if args.wrong_echo else ""), flush=True)
server.serve_forever()
