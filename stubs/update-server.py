#!/usr/bin/env python3
"""Stand-in for the vendor's update server: an HTTP server on 127.0.0.1 that answers a request
naming a product line (?PL=VBN) with the newest version of that line, read from versions.txt
beside it at each request (one line per product line: "VBN 2.10.0"). It prints its port."""
import http.server
import os
import urllib.parse

VERSIONS = os.path.join(os.path.dirname(os.path.abspath(__file__)), "versions.txt")


class Handler(http.server.BaseHTTPRequestHandler):
    def do_GET(self):
        line = urllib.parse.parse_qs(urllib.parse.urlsplit(self.path).query).get("PL", [""])[0]
        with open(VERSIONS) as data:
            newest = dict(row.split() for row in data if row.strip()).get(line)
        if newest is None:
            self.send_error(404)
            return
        body = newest.encode()
        self.send_response(200)
        self.send_header("Content-Type", "text/plain")
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)


server = http.server.HTTPServer(("127.0.0.1", 0), Handler)
print(server.server_port, flush=True)
server.serve_forever()
