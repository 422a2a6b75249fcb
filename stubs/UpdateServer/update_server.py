#!/usr/bin/env python3
"""STAND-IN for the program's update server (the release page CheckForUpdate.GetPage asks for).

It listens on 127.0.0.1 as the HTTP proxy the program is set to use (ProxyAddress/ProxyPort). The
server is reached over https: a CONNECT opens a TLS tunnel with the certificate and key in CERT_FILE
(PEM, made for the server's name and trusted by the program's user), and a GET in it for
.../cgi-bin/lastrelease.cgi is answered with the release page read afresh from PAGE_FILE, which the
run writes. A plain-http request gets 502, as the server answers https alone. Each request's query
(version, OS, ID) is printed to stderr. Stops on its own after LIFETIME seconds.

    python3 update_server.py PORT PAGE_FILE CERT_FILE [LIFETIME]
"""
import ssl
import sys
import threading
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import urlsplit

port, page_file = int(sys.argv[1]), sys.argv[2]
tls = ssl.SSLContext(ssl.PROTOCOL_TLS_SERVER)
tls.load_cert_chain(sys.argv[3])
lifetime = float(sys.argv[4]) if len(sys.argv) > 4 else 600


class Handler(BaseHTTPRequestHandler):
    def do_CONNECT(self):
        self.send_response(200, "Connection established")
        self.end_headers()
        self.connection = tls.wrap_socket(self.connection, server_side=True)
        self.rfile, self.wfile = self.connection.makefile("rb"), self.connection.makefile("wb", 0)
        self.close_connection = False

    def do_GET(self):
        url = urlsplit(self.path)
        if not isinstance(self.connection, ssl.SSLSocket):
            self.send_error(502, "the update server answers https alone")
            return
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
