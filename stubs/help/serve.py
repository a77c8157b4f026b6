#!/usr/bin/env python3
# Stand-in for the programs' help web site. Fsql downloads the help index helpindex.txt with WebClient from its
# help URL (sys/HelpURL, default http://www.helpdesk.example/fsql) and the connection dialog's from
# http://www.db-help.example/db_connect, and hands each page's address to the desktop's opener. run.sh starts this
# on 127.0.0.1 and sets http_proxy to it: a request for any host's /fsql/NAME or /db_connect/NAME (an absolute URI,
# as a proxy gets it, or a plain path) answers with the file NAME of this folder; anything else is 404.
#   python3 serve.py PORT      (each request is logged on stderr)
import http.server, os, re, sys, urllib.parse

HERE = os.path.dirname(os.path.abspath(__file__))


class Handler(http.server.BaseHTTPRequestHandler):
    def do_GET(self):
        m = re.fullmatch(r"/(?:fsql|db_connect)/([^/]+)", urllib.parse.urlsplit(self.path).path)
        name = os.path.join(HERE, m.group(1)) if m else ""
        if not os.path.isfile(name):
            self.send_error(404)
            return
        with open(name, "rb") as f:
            body = f.read()
        self.send_response(200)
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)


http.server.ThreadingHTTPServer(("127.0.0.1", int(sys.argv[1])), Handler).serve_forever()
