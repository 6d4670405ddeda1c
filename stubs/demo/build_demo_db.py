#!/usr/bin/env python3
"""Builds the demo SQLite database that the stand-ins share: db/schema.sql, stubs/demo/datos.sql,
and VENTASCONFIG.URL_API pointing at the web API stand-in on this machine.

Usage: build_demo_db.py FILE   (an existing FILE is replaced; the port is $API_PORT, else 5080)
"""
import os
import sqlite3
import sys

aqui = os.path.dirname(os.path.abspath(__file__))
destino = sys.argv[1]
if os.path.exists(destino):
    os.remove(destino)
with sqlite3.connect(destino) as base:
    for script in (os.path.join(aqui, "..", "..", "db", "schema.sql"), os.path.join(aqui, "datos.sql")):
        with open(script, encoding="utf-8") as f:
            base.executescript(f.read())
    base.execute("INSERT INTO VENTASCONFIG (URL_API) VALUES (?)", ("http://127.0.0.1:%s/" % os.environ.get("API_PORT", "5080"),))
