"""Stand-in for the update server that ModuleUpdate.MiseAJour asks (downloads.example): serves
the files of a folder over HTTP on 127.0.0.1. The program reaches it as its proxy, through the
environment variable http_proxy, so a request for http://host/path gets the file FOLDER/path.
Usage: python3 update_server.py PORT [FOLDER]  (FOLDER defaults to www/ beside this file)."""
import functools
import http.server
import os
import sys
import urllib.parse


class Handler(http.server.SimpleHTTPRequestHandler):
    def translate_path(self, path):
        return super().translate_path(urllib.parse.urlsplit(path).path)


folder = sys.argv[2] if len(sys.argv) > 2 else os.path.join(os.path.dirname(os.path.abspath(__file__)), "www")
server = http.server.ThreadingHTTPServer(("127.0.0.1", int(sys.argv[1])), functools.partial(Handler, directory=folder))
server.serve_forever()
