#!/usr/bin/env python3
"""Stand-in for SQL Server: a small TDS 7.4 server on 127.0.0.1 that runs each statement on one
SQLite database file and returns its rows. It knows only what the program's SqlClient sends:
PRELOGIN (no encryption), LOGIN7 (any user), SQL batches, and RPC calls to sp_executesql with
@name parameters. SQLite reads ISNULL as an operator, so the ISNULL(a, b) calls of the program's
SQL are handed to it as IFNULL(a, b).

Usage: tds_server.py DATABASE_FILE [PORT]   (PORT defaults to $TDS_PORT, else 14330)
"""
import os
import re
import socketserver
import sqlite3
import struct
import sys

PRELOGIN, LOGIN7, SQL_BATCH, RPC, ATTENTION, RESPONSE = 0x12, 0x10, 0x01, 0x03, 0x06, 0x04
SP_EXECUTESQL = 10
NVARCHAR, INTN, FLTN, BIGVARBINARY, BITN, BIGVARCHAR = 0xE7, 0x26, 0x6D, 0xA5, 0x68, 0xA7
COLLATION = bytes([0x09, 0x04, 0xD0, 0x00, 0x34])  # Latin1_General_CI_AS
DONE_COUNT, DONE_ERROR = 0x0010, 0x0002
PACKET = 4096


def b_varchar(texto):
    return bytes([len(texto)]) + texto.encode("utf-16-le")


def us_varchar(texto):
    return struct.pack("<H", len(texto)) + texto.encode("utf-16-le")


def done(token, estado, filas):
    return struct.pack("<BHHQ", token, estado, 0, filas)


def error(mensaje):
    cuerpo = struct.pack("<iBB", 50000, 1, 16) + us_varchar(mensaje) + b_varchar("tds_server") + b_varchar("") + struct.pack("<i", 1)
    return struct.pack("<BH", 0xAA, len(cuerpo)) + cuerpo


def prelogin_answer():
    # VERSION, ENCRYPTION (NOT_SUP: no TLS follows), INSTOPT, THREADID, MARS, then their data.
    opciones = [(0x00, bytes([16, 0, 0, 0, 0, 0])), (0x01, b"\x02"), (0x02, b"\x00"), (0x03, b""), (0x04, b"\x00")]
    desplazamiento = len(opciones) * 5 + 1
    cabecera, datos = b"", b""
    for opcion, valor in opciones:
        cabecera += struct.pack(">BHH", opcion, desplazamiento + len(datos), len(valor))
        datos += valor
    return cabecera + b"\xff" + datos


def login_answer():
    # LOGINACK (TDS 7.4), then ENVCHANGE with the collation the client writes its text parameters with.
    cuerpo = b"\x01" + bytes([0x74, 0x00, 0x00, 0x04]) + b_varchar("tds_server") + bytes([16, 0, 0, 0])
    cambio = b"\x07" + bytes([len(COLLATION)]) + COLLATION + b"\x00"
    return (struct.pack("<BH", 0xAD, len(cuerpo)) + cuerpo + struct.pack("<BH", 0xE3, len(cambio)) + cambio
            + done(0xFD, 0, 0))


def column_type(valores):
    """TYPE_INFO of a column, from its first value that is not NULL."""
    muestra = next((v for v in valores if v is not None), "")
    if isinstance(muestra, int):
        return INTN, bytes([INTN, 8])
    if isinstance(muestra, float):
        return FLTN, bytes([FLTN, 8])
    if isinstance(muestra, bytes):
        return BIGVARBINARY, bytes([BIGVARBINARY]) + struct.pack("<H", 8000)
    return NVARCHAR, bytes([NVARCHAR]) + struct.pack("<H", 8000) + COLLATION


def column_value(tipo, valor):
    if tipo == INTN:
        return b"\x00" if valor is None else b"\x08" + struct.pack("<q", valor)
    if tipo == FLTN:
        return b"\x00" if valor is None else b"\x08" + struct.pack("<d", valor)
    if valor is None:
        return b"\xff\xff"
    datos = valor if tipo == BIGVARBINARY else str(valor).encode("utf-16-le")
    return struct.pack("<H", len(datos)) + datos


def result_set(nombres, filas):
    tipos = [column_type([fila[i] for fila in filas]) for i in range(len(nombres))]
    salida = bytearray(struct.pack("<BH", 0x81, len(nombres)))
    for nombre, (_, info) in zip(nombres, tipos):
        salida += struct.pack("<IH", 0, 0x0001) + info + b_varchar(nombre)
    for fila in filas:
        salida += b"\xd1" + b"".join(column_value(tipo, valor) for (tipo, _), valor in zip(tipos, fila))
    return bytes(salida)


class Reader:
    def __init__(self, datos):
        self.datos, self.pos = datos, 0

    def take(self, n):
        parte = self.datos[self.pos:self.pos + n]
        self.pos += n
        return parte

    def unpack(self, formato):
        return struct.unpack(formato, self.take(struct.calcsize(formato)))[0]

    def type_info(self):
        tipo = self.unpack("<B")
        if tipo in (NVARCHAR, BIGVARCHAR):
            largo = self.unpack("<H")
            self.take(5)
            return tipo, largo
        if tipo == BIGVARBINARY:
            return tipo, self.unpack("<H")
        if tipo in (INTN, FLTN, BITN):
            return tipo, self.unpack("<B")
        raise ValueError("tipo de parametro no soportado: 0x%02x" % tipo)

    def plp(self):
        self.take(8)
        partes = b""
        while True:
            largo = self.unpack("<I")
            if largo == 0:
                return partes
            partes += self.take(largo)

    def value(self, tipo, largo):
        if tipo in (NVARCHAR, BIGVARCHAR, BIGVARBINARY):
            if largo == 0xFFFF:
                datos = self.plp()
            else:
                n = self.unpack("<H")
                if n == 0xFFFF:
                    return None
                datos = self.take(n)
            if tipo == NVARCHAR:
                return datos.decode("utf-16-le")
            return datos.decode("latin-1") if tipo == BIGVARCHAR else datos
        n = self.unpack("<B")
        if n == 0:
            return None
        datos = self.take(n)
        if tipo == FLTN:
            return struct.unpack("<d" if n == 8 else "<f", datos)[0]
        return int.from_bytes(datos, "little", signed=tipo == INTN)


def skip_all_headers(lector):
    lector.take(lector.unpack("<I") - 4)


def rpc_statement(lector):
    """The statement and the parameters of a call to sp_executesql."""
    skip_all_headers(lector)
    nombre = lector.unpack("<H")
    if nombre != 0xFFFF or lector.unpack("<H") != SP_EXECUTESQL:
        raise ValueError("solo se admite sp_executesql")
    lector.take(2)
    valores = []
    while lector.pos < len(lector.datos):
        nombre = lector.take(lector.unpack("<B") * 2).decode("utf-16-le")
        lector.take(1)
        valores.append((nombre, lector.value(*lector.type_info())))
    sentencia = valores[0][1]
    return sentencia, {nombre.lstrip("@"): valor for nombre, valor in valores[2:]}


def run(archivo, sentencia, parametros):
    """Runs one statement on a connection of its own, so a rebuilt database file is seen at once."""
    if sentencia.strip().upper().startswith("SET "):
        return b"", 0
    base = sqlite3.connect(archivo, timeout=30)
    try:
        cursor = base.execute(re.sub(r"\bISNULL\s*\(", "IFNULL(", sentencia, flags=re.IGNORECASE), parametros)
        if cursor.description is None:
            base.commit()
            return b"", max(cursor.rowcount, 0)
        filas = cursor.fetchall()
        return result_set([c[0] for c in cursor.description], filas), len(filas)
    finally:
        base.close()


class Session(socketserver.BaseRequestHandler):
    def receive(self):
        """One whole message (all its packets): its type and its data."""
        datos, tipo = b"", None
        while True:
            cabecera = self.exactly(8)
            if cabecera is None:
                return None, None
            tipo, estado, largo = struct.unpack(">BBH", cabecera[:4])
            datos += self.exactly(largo - 8)
            if estado & 0x01:
                return tipo, datos

    def exactly(self, n):
        datos = b""
        while len(datos) < n:
            parte = self.request.recv(n - len(datos))
            if not parte:
                return None
            datos += parte
        return datos

    def send(self, datos):
        partes = [datos[i:i + PACKET - 8] for i in range(0, len(datos), PACKET - 8)] or [b""]
        for numero, parte in enumerate(partes, 1):
            estado = 0x01 if numero == len(partes) else 0x00
            self.request.sendall(struct.pack(">BBHHBB", RESPONSE, estado, len(parte) + 8, 0, numero % 256, 0) + parte)

    def handle(self):
        while True:
            tipo, datos = self.receive()
            if tipo is None:
                return
            if tipo == PRELOGIN:
                self.send(prelogin_answer())
            elif tipo == LOGIN7:
                self.send(login_answer())
            elif tipo == ATTENTION:
                self.send(done(0xFD, 0x0020, 0))
            elif tipo in (SQL_BATCH, RPC):
                fin = 0xFD if tipo == SQL_BATCH else 0xFE
                try:
                    lector = Reader(datos)
                    if tipo == SQL_BATCH:
                        skip_all_headers(lector)
                        sentencia, parametros = lector.datos[lector.pos:].decode("utf-16-le"), {}
                    else:
                        sentencia, parametros = rpc_statement(lector)
                    filas, cuenta = run(self.server.archivo, sentencia, parametros)
                    self.send(filas + done(fin, DONE_COUNT, cuenta))
                except (sqlite3.Error, ValueError) as e:
                    self.send(error(str(e)) + done(fin, DONE_ERROR, 0))


class Server(socketserver.ThreadingTCPServer):
    allow_reuse_address = True
    daemon_threads = True


if __name__ == "__main__":
    puerto = int(sys.argv[2]) if len(sys.argv) > 2 else int(os.environ.get("TDS_PORT", "14330"))
    with Server(("127.0.0.1", puerto), Session) as servidor:
        servidor.archivo = sys.argv[1]
        servidor.serve_forever()
