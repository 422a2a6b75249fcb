#!/usr/bin/env python3
"""STAND-IN for the program's update server (the release page CheckForUpdate.GetPage asks for).

It listens on 127.0.0.1 as the HTTP proxy the program is set to use (ProxyAddress/ProxyPort), and
answers GET .../cgi-bin/lastrelease.cgi with the release page read afresh from PAGE_FILE, which the
run writes. Each request's query (version, OS, ID) is printed to stderr. Stops on its own after
LIFETIME seconds.

    python3 update_server.py PORT PAGE_FILE [LIFETIME]
"""
import sys
import threading
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import urlsplit

port, page_file = int(sys.argv[1]), sys.argv[2]
lifetime = float(sys.argv[3]) if len(sys.argv) > 3 else 600


class Handler(BaseHTTPRequestHandler):
    def do_GET(self):
        url = urlsplit(self.path)
        if url.path != "/cgi-bin/lastrelease.cgi":
            self.send_error(404)
            return
        with open(page_file, "rb") as f:
            body = f.read()
        sys.stderr.write("release page asked: %s\n" % url.query)
        self.send_response(200)
        self.send_header("Content-Type", "text/html; charset=utf-8")
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)


server = ThreadingHTTPServer(("127.0.0.1", port), Handler)
threading.Timer(lifetime, server.shutdown).start()
server.serve_forever()
