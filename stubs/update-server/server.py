#!/usr/bin/env python3
# Stand-in for the maker's update server: serves a folder (this one unless named) over HTTP on
# 127.0.0.1. The program reaches it as its web proxy (http_proxy=http://127.0.0.1:PORT), so each
# request names the server's full address; it is served by its path alone from the folder:
# /inv/inv_Current_Version.html (the "World version: a.b.c.d" page), /Download/inv.update (the
# new program). Usage: python3 server.py [PORT [FOLDER]]; PORT 0 or none takes a free port.
# The first line printed is the port.
import functools, http.server, os, sys, urllib.parse


class Handler(http.server.SimpleHTTPRequestHandler):
    def translate_path(self, path):
        return super().translate_path(urllib.parse.urlsplit(path).path)


port = int(sys.argv[1]) if len(sys.argv) > 1 else 0
folder = sys.argv[2] if len(sys.argv) > 2 else os.path.dirname(os.path.abspath(__file__))
server = http.server.ThreadingHTTPServer(("127.0.0.1", port), functools.partial(Handler, directory=folder))
print(server.server_address[1], flush=True)
server.serve_forever()
