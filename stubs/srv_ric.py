#!/usr/bin/env python3
"""Stand-in (stub) for the two hosts Dalrenix talks to, which can't be had here:
the RIC web server (Handler.ashx, UnZip.ashx, MsgGrd.ashx under the Servidor URL)
and the configuration host (http://config.example/RICCFG/cfg.xml, reached by
pointing http_proxy at this server). Loopback only.

    python3 stubs/srv_ric.py [port, default 8642] [data folder, default ./srv_ric_datos]

GET  .../RICCFG/cfg.xml          serves stubs/cfg.xml, whatever host the request names
POST .../Handler.ashx            stores the multipart field "file" in the data folder
GET  .../UnZip.ashx?ID=&ArchZip= unpacks that stored zip into <data>/<ID>/ (404 if missing)
GET  .../MsgGrd.ashx?IDRc=&TipEvnRc=&Msg=  appends the message to <data>/MsgGrd.log
"""
import os, sys, zipfile
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import urlsplit, parse_qs

AQUI = os.path.dirname(os.path.abspath(__file__))
PUERTO = int(sys.argv[1]) if len(sys.argv) > 1 else 8642
DATOS = os.path.abspath(sys.argv[2] if len(sys.argv) > 2 else "srv_ric_datos")


class Handler(BaseHTTPRequestHandler):
    protocol_version = "HTTP/1.1"

    def responder(self, estado, cuerpo, tipo="text/plain; charset=utf-8"):
        datos = cuerpo.encode("utf-8") if isinstance(cuerpo, str) else cuerpo
        self.send_response(estado)
        self.send_header("Content-Type", tipo)
        self.send_header("Content-Length", str(len(datos)))
        self.end_headers()
        self.wfile.write(datos)

    def do_GET(self):
        url = urlsplit(self.path)
        par = {k: v[0] for k, v in parse_qs(url.query).items()}
        if url.path.endswith("/RICCFG/cfg.xml"):
            with open(os.path.join(AQUI, "cfg.xml"), "rb") as f:
                return self.responder(200, f.read(), "text/xml")
        if url.path.endswith("/UnZip.ashx"):
            arch = os.path.join(DATOS, os.path.basename(par.get("ArchZip", "")))
            if not par.get("ID") or not os.path.isfile(arch):
                return self.responder(404, "No existe " + par.get("ArchZip", ""))
            with zipfile.ZipFile(arch) as z:
                z.extractall(os.path.join(DATOS, os.path.basename(par["ID"])))
            return self.responder(200, "OK")
        if url.path.endswith("/MsgGrd.ashx"):
            with open(os.path.join(DATOS, "MsgGrd.log"), "a", encoding="utf-8") as f:
                f.write("%s\t%s\t%s\n" % (par.get("IDRc", ""), par.get("TipEvnRc", ""), par.get("Msg", "")))
            return self.responder(200, "OK")
        self.responder(404, "No encontrado")

    def do_POST(self):
        cuerpo = self.rfile.read(int(self.headers.get("Content-Length", 0)))
        if not urlsplit(self.path).path.endswith("/Handler.ashx"):
            return self.responder(404, "No encontrado")
        tipo = self.headers.get("Content-Type", "")
        limite = tipo.split("boundary=")[-1].strip('"').encode()
        for parte in cuerpo.split(b"--" + limite):
            cab, _, datos = parte.partition(b"\r\n\r\n")
            cab = cab.decode("utf-8", "replace")
            if 'name="file"' in cab and "filename=" in cab:
                nombre = cab.split("filename=")[1].split("\r\n")[0].strip('"; ')
                with open(os.path.join(DATOS, os.path.basename(nombre.replace("\\", "/"))), "wb") as f:
                    f.write(datos[:-2] if datos.endswith(b"\r\n") else datos)
                return self.responder(200, "OK")
        self.responder(400, "Falta el archivo")


if __name__ == "__main__":
    os.makedirs(DATOS, exist_ok=True)
    ThreadingHTTPServer(("127.0.0.1", PUERTO), Handler).serve_forever()
