#!/usr/bin/env python3
# Stand-in for the update server (not the real one): serves the files of a folder by the request's
# path, also when it is asked as an HTTP proxy ("GET http://host/_software/... HTTP/1.1"), and over
# HTTPS through a proxy tunnel ("CONNECT host:443"), with a certificate for the host it is asked for.
# That certificate is made with openssl once and kept in CERTS; at the first tunnel of a run it is
# made the trusted certificate of this user's Mono store (cert-sync --user, which sets that store to
# the given list), as a real server's certificate is trusted through its authority.
# Usage: updateserver.py FOLDER PORT   (binds 127.0.0.1 only; CERTS is ~/.mystarter24/certs)
import os, ssl, subprocess, sys, urllib.parse
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer

root = os.path.realpath(sys.argv[1])
certs = os.path.expanduser("~/.mystarter24/certs")
contexts = {}

def context(host):
    if host not in contexts:
        pem = os.path.join(certs, host + ".pem")
        if not os.path.isfile(pem):
            os.makedirs(certs, exist_ok=True)
            subprocess.run(["openssl", "req", "-x509", "-newkey", "rsa:2048", "-nodes", "-days", "3650",
                            "-subj", "/CN=" + host, "-addext", "subjectAltName=DNS:" + host,
                            "-keyout", pem + ".key", "-out", pem], check=True, capture_output=True)
        # Twice: where the store holds an older certificate of the same name, the first call only
        # removes it.
        for _ in range(2):
            subprocess.run(["cert-sync", "--quiet", "--user", pem], check=True, capture_output=True)
        contexts[host] = ssl.SSLContext(ssl.PROTOCOL_TLS_SERVER)
        contexts[host].load_cert_chain(pem, pem + ".key")
    return contexts[host]

class Handler(BaseHTTPRequestHandler):
    def do_CONNECT(self):
        tls = context(self.path.rsplit(":", 1)[0])
        self.send_response(200)
        self.end_headers()
        self.connection = tls.wrap_socket(self.connection, server_side=True)
        self.rfile = self.connection.makefile("rb")
        self.wfile = self.connection.makefile("wb")
        self.close_connection = False

    def do_GET(self):
        path = urllib.parse.unquote(urllib.parse.urlsplit(self.path).path)
        file = os.path.realpath(os.path.join(root, path.lstrip("/")))
        if not file.startswith(root + os.sep) or not os.path.isfile(file):
            self.send_error(404)
            return
        with open(file, "rb") as f:
            data = f.read()
        self.send_response(200)
        self.send_header("Content-Length", str(len(data)))
        self.end_headers()
        self.wfile.write(data)

ThreadingHTTPServer(("127.0.0.1", int(sys.argv[2])), Handler).serve_forever()
