<html><head><meta charset="utf-8"><title>待機</title></head><body>QRコードをかざしてください</body></html>
