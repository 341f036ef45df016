#!/usr/bin/env python3
# Stand-in for the maker's update server: serves a folder (this one unless named) on 127.0.0.1.
# The program reaches it as its web proxy (http_proxy=http://127.0.0.1:PORT), so each request
# names the server's full address; it is served by its path alone from the folder:
# /inv/inv_Current_Version.html (the "World version: a.b.c.d" page, asked over HTTP) and
# /Download/inv.update (the new program, asked over HTTPS: the proxy's CONNECT, then TLS with a
# certificate for the update server's host name, made at each start and signed by an authority
# made with it).
# Usage: python3 server.py [PORT [FOLDER]]; PORT 0 or none takes a free port.
# The first line printed is the port, the second the authority's certificate file, named as
# Mono's trust store (~/.config/.mono/new-certs/Trust/) wants it.
import functools, http.server, os, ssl, subprocess, sys, tempfile, urllib.parse

tls = tempfile.mkdtemp()


def openssl(*args):
    return subprocess.run(["openssl", *args], cwd=tls, check=True, capture_output=True, text=True).stdout


openssl("req", "-x509", "-newkey", "rsa:2048", "-nodes", "-days", "2", "-subj", "/CN=Update server stand-in CA",
        "-keyout", "ca.key", "-out", "ca.pem")
openssl("req", "-newkey", "rsa:2048", "-nodes", "-subj", "/CN=www.bridalia.com", "-keyout", "key.pem", "-out", "req.pem")
with open(os.path.join(tls, "names"), "w") as f:
    f.write("subjectAltName=DNS:www.bridalia.com\n")
openssl("x509", "-req", "-in", "req.pem", "-CA", "ca.pem", "-CAkey", "ca.key", "-CAcreateserial", "-days", "2",
        "-extfile", "names", "-out", "cert.pem")
authority = os.path.join(tls, openssl("x509", "-hash", "-noout", "-in", "ca.pem").strip() + ".0")
os.rename(os.path.join(tls, "ca.pem"), authority)
context = ssl.SSLContext(ssl.PROTOCOL_TLS_SERVER)
context.load_cert_chain(os.path.join(tls, "cert.pem"), os.path.join(tls, "key.pem"))


class Handler(http.server.SimpleHTTPRequestHandler):
    def translate_path(self, path):
        return super().translate_path(urllib.parse.urlsplit(path).path)

    def do_CONNECT(self):
        self.send_response(200)
        self.end_headers()
        Handler(context.wrap_socket(self.connection, server_side=True), self.client_address, self.server,
                directory=self.directory)
        self.close_connection = True


port = int(sys.argv[1]) if len(sys.argv) > 1 else 0
folder = sys.argv[2] if len(sys.argv) > 2 else os.path.dirname(os.path.abspath(__file__))
server = http.server.ThreadingHTTPServer(("127.0.0.1", port), functools.partial(Handler, directory=folder))
print(server.server_address[1], flush=True)
print(authority, flush=True)
server.serve_forever()
