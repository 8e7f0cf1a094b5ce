#!/usr/bin/env python3
# Stand-in written for this project (KassenbuchII): the licence web service that frmWzrdLizenz and
# the licence check at start-up (Form1.checkLicense) ask cannot be had. This server answers every
# request on http://localhost:PORT/ (PORT: first argument, default 8471, the address
# frmWzrdLizenz.WebServiceUrl names) with a refusal: Result 1, LicenseValidationCode.SchlüsselUnbekannt.
# It never accepts a key.
import sys
from http.server import BaseHTTPRequestHandler, HTTPServer

ANTWORT = b'<?xml version="1.0" encoding="utf-8"?>\n<LicenseValidation><Result>1</Result></LicenseValidation>\n'


class Ablehnung(BaseHTTPRequestHandler):
    def do_GET(self):
        self.send_response(200)
        self.send_header("Content-Type", "text/xml; charset=utf-8")
        self.send_header("Content-Length", str(len(ANTWORT)))
        self.end_headers()
        self.wfile.write(ANTWORT)


HTTPServer(("localhost", int(sys.argv[1]) if len(sys.argv) > 1 else 8471), Ablehnung).serve_forever()
