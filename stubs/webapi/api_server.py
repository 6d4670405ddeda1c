#!/usr/bin/env python3
"""Stand-in for the e-invoicing web API, the service that signs the documents and talks to the tax
authority. An HTTP server on 127.0.0.1 that answers from each request and the demo database:

- POST api/EnvioDE/Procesar{type}: the document gets a new lote and its CDC, so it leaves the send
  view and waits for an answer. An unknown code, or a document already approved or cancelled, is
  rejected with its reason.
- GET api/Consultas/Consultar{type}?codigo=: the document's state. One with a lote and no state gets
  it now: rejected when its date is after today (it then loses its lote and waits to be resent),
  approved otherwise.
- POST api/Eventos/Cancelacion: cancels the approved document with that CDC.
- POST api/Eventos/Inutilizacion: records the voided number (8-digit timbrado, type 1 to 8, number
  like 001-001-0000123) in its own table INUTILIZACIONES (stubs/demo/datos.sql); a repeat is rejected.

Requests are served one at a time, in the order they arrive.
Usage: api_server.py DATABASE_FILE [PORT]   (PORT defaults to $API_PORT, else 5080)
"""
import datetime
import http.server
import json
import os
import re
import sqlite3
import sys
import urllib.parse

TIPOS = {"Factura": ("facturas", 1), "NotaCredito": ("nota_credito", 5), "NotaRemision": ("nota_remision", 7)}
COLUMNAS = "CODIGO, TIPOMOVIMIENTO, NUMERO, FECHA, NUMEROLOTE, ESTADOSET, CDC, DESCRIPCION_RESULTADO"


def documento(base, tipo, codigo):
    fila = base.execute("SELECT " + COLUMNAS + " FROM DOCUMENTOS_ELECTRONICOS WHERE CODIGO = ? AND TIPOMOVIMIENTO = ?",
                        (codigo, tipo)).fetchone()
    return dict(zip(COLUMNAS.split(", "), fila)) if fila else None


def rechazo(motivo, **campos):
    return dict(campos, estado="Rechazado", descripcionResultado=motivo)


def enviar(base, tipo, codigo):
    doc = documento(base, tipo, codigo)
    if doc is None:
        return rechazo("Rechazado: no existe %s con codigo %s" % (tipo, codigo))
    if doc["ESTADOSET"] in ("Aprobado", "Cancelado"):
        return rechazo("Rechazado: el documento ya fue %s" % doc["ESTADOSET"].lower(), numeroComprobante=doc["NUMERO"])
    lote = (base.execute("SELECT MAX(CAST(NUMEROLOTE AS INTEGER)) FROM DOCUMENTOS_ELECTRONICOS").fetchone()[0] or 1000) + 1
    cdc = "%02d%s%s%021d" % (TIPOS[tipo][1], doc["NUMERO"].replace("-", ""), doc["FECHA"].replace("-", ""), doc["CODIGO"])
    base.execute("UPDATE DOCUMENTOS_ELECTRONICOS SET NUMEROLOTE = ?, ESTADOSET = NULL, CDC = ?, DESCRIPCION_RESULTADO = ? WHERE CODIGO = ?",
                 (str(lote), cdc, "Lote %s recibido" % lote, doc["CODIGO"]))
    return {"numeroComprobante": doc["NUMERO"], "codigoControl": cdc, "estado": "Recibido",
            "descripcionResultado": "Lote %s recibido" % lote, "numeroLote": str(lote)}


def consultar(base, tipo, codigo):
    doc = documento(base, tipo, codigo)
    if doc is None:
        return []
    estado, descripcion, lote = doc["ESTADOSET"], doc["DESCRIPCION_RESULTADO"], doc["NUMEROLOTE"]
    if lote is not None and estado is None:
        if doc["FECHA"] > datetime.date.today().isoformat():
            estado, descripcion, lote = "Rechazado", "Rechazado: fecha de emision posterior a la fecha actual", None
        else:
            estado, descripcion = "Aprobado", "Aprobado"
        base.execute("UPDATE DOCUMENTOS_ELECTRONICOS SET NUMEROLOTE = ?, ESTADOSET = ?, DESCRIPCION_RESULTADO = ? WHERE CODIGO = ?",
                     (lote, estado, descripcion, doc["CODIGO"]))
    return [{"numeroComprobante": doc["NUMERO"], "codigoControl": doc["CDC"], "estado": estado or "Pendiente",
             "descripcionResultado": descripcion or "Pendiente de envio", "numeroLote": doc["NUMEROLOTE"],
             "tipoComprobante": tipo, "fecha": doc["FECHA"]}]


def cancelar(base, cdc):
    if not re.fullmatch(r"\d{44}", cdc):
        return rechazo("Rechazado: el CDC debe tener 44 digitos", codigoControl=cdc)
    fila = base.execute("SELECT CODIGO, NUMERO, ESTADOSET FROM DOCUMENTOS_ELECTRONICOS WHERE CDC = ?", (cdc,)).fetchone()
    if fila is None:
        return rechazo("Rechazado: no existe un documento con ese CDC", codigoControl=cdc)
    if fila[2] != "Aprobado":
        return rechazo("Rechazado: solo se cancela un documento aprobado (estado: %s)" % (fila[2] or "sin respuesta"),
                       numeroComprobante=fila[1], codigoControl=cdc)
    base.execute("UPDATE DOCUMENTOS_ELECTRONICOS SET ESTADOSET = 'Cancelado', DESCRIPCION_RESULTADO = 'Cancelado' WHERE CODIGO = ?", (fila[0],))
    return {"numeroComprobante": fila[1], "codigoControl": cdc, "estado": "Cancelado", "descripcionResultado": "Cancelacion registrada"}


def inutilizar(base, pedido):
    timbrado, tipo, numero = (str(pedido.get(c, "")) for c in ("timbrado", "tipoDocElectronico", "numeroComprobante"))
    campos = {"numeroComprobante": numero, "numeroTimbrado": timbrado, "tipoComprobante": tipo}
    if not re.fullmatch(r"\d{8}", timbrado):
        return rechazo("Rechazado: el timbrado debe tener 8 digitos", **campos)
    if not re.fullmatch(r"[1-8]", tipo):
        return rechazo("Rechazado: el tipo de documento debe ser de 1 a 8", **campos)
    if not re.fullmatch(r"\d{3}-\d{3}-\d{7}", numero):
        return rechazo("Rechazado: el numero debe tener la forma 001-001-0000001", **campos)
    if base.execute("INSERT OR IGNORE INTO INUTILIZACIONES VALUES (?, ?, ?)", (timbrado, tipo, numero)).rowcount == 0:
        return rechazo("Rechazado: el numero ya fue inutilizado", **campos)
    return dict(campos, estado="Inutilizado", descripcionResultado="Inutilizacion registrada")


class Api(http.server.BaseHTTPRequestHandler):
    def answer(self, cuerpo, codigo=200):
        datos = json.dumps(cuerpo).encode("utf-8")
        self.send_response(codigo)
        self.send_header("Content-Type", "application/json; charset=utf-8")
        self.send_header("Content-Length", str(len(datos)))
        self.end_headers()
        self.wfile.write(datos)

    def handle_with(self, accion):
        base = sqlite3.connect(self.server.archivo, timeout=30)
        try:
            with base:
                respuesta = accion(base)
        finally:
            base.close()
        if respuesta is None:
            self.answer({"error": "ruta desconocida: " + self.path}, 404)
        else:
            self.answer(respuesta)

    def do_GET(self):
        url = urllib.parse.urlsplit(self.path)
        tipo = url.path.rsplit("/api/Consultas/Consultar", 1)[-1]
        codigo = urllib.parse.parse_qs(url.query).get("codigo", [""])[0]
        self.handle_with(lambda base: {"dE_List": consultar(base, tipo, codigo)}
                         if tipo in TIPOS and url.path.startswith("/api/Consultas/") else None)

    def do_POST(self):
        cuerpo = json.loads(self.rfile.read(int(self.headers.get("Content-Length", 0))) or b"null")
        ruta = self.path.split("?")[0]

        def accion(base):
            tipo = ruta[len("/api/EnvioDE/Procesar"):] if ruta.startswith("/api/EnvioDE/Procesar") else None
            if tipo in TIPOS:
                return [enviar(base, tipo, codigo) for codigo in (cuerpo or {}).get(TIPOS[tipo][0], [])]
            if ruta == "/api/Eventos/Cancelacion":
                return [cancelar(base, cdc.strip()) for cdc in (cuerpo or {}).get("datosCancelacion", [])]
            if ruta == "/api/Eventos/Inutilizacion":
                return [inutilizar(base, pedido) for pedido in cuerpo or []]
            return None
        self.handle_with(accion)


if __name__ == "__main__":
    puerto = int(sys.argv[2]) if len(sys.argv) > 2 else int(os.environ.get("API_PORT", "5080"))
    with http.server.HTTPServer(("127.0.0.1", puerto), Api) as servidor:
        servidor.archivo = sys.argv[1]
        servidor.serve_forever()
